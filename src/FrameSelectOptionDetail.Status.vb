' Saves the control's option selections into an XML element and restores them from one. SaveStatus
' writes the quantities, panel texts, comment, print title, battery-folder backup counts, the ID
' of each combo box's selected entry, and a price index for each checked group-box part. SetStatus
' calls Init, reads the same element names back, and calls each control's change handler so
' dependent state follows the restored values. Combo box entries are DictionaryEntry items whose
' Value is a TOptionSelectValue, and group-box lists hold TOptionSelectGroupBox objects matched by
' ID. TabPageManager hides and shows tab pages by rebuilding the TabControl's pages from a
' snapshot. Option Compare Text makes string "=" and "<>" in this file ignore case, including the
' control-name and "Parts" checks, but not String.IndexOf.
Option Compare Text

Partial Public Class FrameSelectOptionDetail
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Value object stored in DictionaryEntry.Value of the option combo boxes; only ID is written
    ''' to or matched against the XML.
    ''' </summary>
    Public Class TOptionSelectValue
        ''' <summary>
        ''' Saved as the element text for each combo box; on restore, a stored value of 0 or below
        ''' leaves the combo box as Init set it.
        ''' </summary>
        Public ID As Integer
        Public Name As String
    End Class

    'TabPage　管理クラス
    Public Class TabPageManager
        ''' <summary>
        ''' Master list of every page captured by the constructor, in its original order, with a
        ''' visibility flag for each. It is needed because the TabControl's own collection holds
        ''' only the pages currently shown.
        ''' </summary>
        Private _tabPageInfos() As TabPageInfo = Nothing
        Private _tabControl As TabControl = Nothing

        Private Class TabPageInfo
            Public TabPage As TabPage
            Public Visible As Boolean

            Public Sub New(page As TabPage, v As Boolean)
                TabPage = page
                Visible = v
            End Sub
        End Class

        ''' <summary>
        ''' Takes a snapshot of the pages present at construction and marks all of them visible;
        ''' pages added to the control later are not tracked. With no pages, ReDim to -1 gives an
        ''' empty array.
        ''' </summary>
        Public Sub New(crl As TabControl)
            _tabControl = crl
            ReDim _tabPageInfos(_tabControl.TabPages.Count - 1)
            For i As Integer = 0 To _tabControl.TabPages.Count - 1
                _tabPageInfos(i) = New TabPageInfo(_tabControl.TabPages(i), True)
            Next
        End Sub

        ''' <summary>
        ''' The index is the page's position in the snapshot, not in the current TabPages
        ''' collection. The call returns at once if the flag already matches. Otherwise it clears
        ''' the control and re-adds the visible pages in snapshot order, so a page that is shown
        ''' again returns to its first place. For example, with A,B,C, hiding index 1 gives A,C and
        ''' showing index 1 gives A,B,C again. An index outside the snapshot throws.
        ''' </summary>
        Public Sub ChangeTabPageVisible(index As Integer, v As Boolean)
            If _tabPageInfos(index).Visible = v Then Return
            _tabPageInfos(index).Visible = v
            ' Layout is suspended while the pages are cleared and re-added so the control is laid
            ' out once at ResumeLayout rather than after each change.
            _tabControl.SuspendLayout()
            _tabControl.TabPages.Clear()
            For i As Integer = 0 To _tabPageInfos.Length - 1
                If _tabPageInfos(i).Visible Then
                    _tabControl.TabPages.Add(_tabPageInfos(i).TabPage)
                End If
            Next
            _tabControl.ResumeLayout()
        End Sub
    End Class


    ''' <summary>
    ''' Returns without writing anything when FMotor is Nothing. Doc is used for every node despite
    ''' being Optional, so callers must pass the document that owns Node; nodes created by another
    ''' document cannot be appended to it.
    ''' </summary>
    Public Sub SaveStatus(Node As System.Xml.XmlElement, Optional Doc As System.Xml.XmlDocument = Nothing)
        If IsNothing(FMotor) Then Return

        Dim ProductNode As Xml.XmlElement
        Dim IDNode As Xml.XmlElement
        Dim IDTextNode As Xml.XmlText
        Dim NumNode As Xml.XmlElement
        Dim NumTextNode As Xml.XmlText

        Dim RJ45Node As Xml.XmlElement
        Dim RJ45TextNode As Xml.XmlText

        Dim Element As Xml.XmlElement
        Dim Text As Xml.XmlText

        Dim ComboBoxNode As Xml.XmlElement
        Dim CommentNode As Xml.XmlElement
        Dim CommentTextNode As Xml.XmlText

        ''台数を記憶
        ProductNode = Doc.CreateElement("MotorQty")
        Node.AppendChild(ProductNode)
        ' The SelectedIndex is stored, not the item, so it is -1 when nothing is selected;
        ' SetStatus restores it only when it is below Items.Count.
        Text = Doc.CreateTextNode((Me.ComboBoxMotorQty.SelectedIndex).ToString())
        ProductNode.AppendChild(Text)

        ''アンプ台数を記憶
        ProductNode = Doc.CreateElement("AmpQty")
        Node.AppendChild(ProductNode)
        Text = Doc.CreateTextNode((Me.ComboBoxAmpQty.SelectedIndex).ToString())
        ProductNode.AppendChild(Text)

        ''アンプ型式を記憶
        ProductNode = Doc.CreateElement("AmpModel")
        Node.AppendChild(ProductNode)
        ' Panel texts are stored verbatim, and SetStatus assigns them back verbatim after all
        ' handler calls.
        ProductNode.AppendChild(Doc.CreateTextNode(Me.PanelAmpNumber.Text))
        ''アンプ価格を記憶
        ProductNode = Doc.CreateElement("AmpPrice")
        Node.AppendChild(ProductNode)
        ProductNode.AppendChild(Doc.CreateTextNode(Me.PanelAmpPrice.Text))

        ''ギヤヘッド型式を記憶
        ProductNode = Doc.CreateElement("GearHeadModel")
        Node.AppendChild(ProductNode)
        ProductNode.AppendChild(Doc.CreateTextNode(Me.PanelGearHead.Text))
        ''ギヤヘッド価格を記憶
        ProductNode = Doc.CreateElement("GearHeadPrice")
        Node.AppendChild(ProductNode)
        ProductNode.AppendChild(Doc.CreateTextNode(Me.PanelGearHeadPrice.Text))

        ''コメントを記憶
        CommentNode = Doc.CreateElement("Comment")
        Node.AppendChild(CommentNode)
        CommentTextNode = Doc.CreateTextNode(MemoComment.Text)
        CommentNode.AppendChild(CommentTextNode)

        '印刷タイトル
        ProductNode = Doc.CreateElement("PrintTitle")
        Node.AppendChild(ProductNode)
        Text = Doc.CreateTextNode(FPrintTitle)
        ProductNode.AppendChild(Text)

        ''フレームサイズ(バッテリーフォルダー)を記憶
        If Me.CheckBoxBatteryFolder.Enabled = True Then

            Dim tmpStr As String
            If Me.CheckBoxBatteryFolder.Checked Then
                tmpStr = "1"
            Else
                tmpStr = "0"
            End If
            ProductNode = Doc.CreateElement("BatteryFolder")
            Node.AppendChild(ProductNode)
            Dim UserNode As Xml.XmlText
            UserNode = Doc.CreateTextNode(tmpStr)
            ProductNode.AppendChild(UserNode)
            Dim ModelNode As Xml.XmlElement
            ModelNode = Doc.CreateElement("BackUpQty")
            Node.AppendChild(ModelNode)
            ' Each backup value is written only when it is 0 or more. A negative value leaves its
            ' element out, and SetStatesToBatteryFolder then keeps the field's current value.
            If Me.FBackBatteryGroupBoxValue.DefaultCheck >= 0 Then
                NumNode = Doc.CreateElement("BatteryEnable")
                ModelNode.AppendChild(NumNode)
                NumTextNode = Doc.CreateTextNode(Me.FBackBatteryGroupBoxValue.DefaultCheck.ToString())
                NumNode.AppendChild(NumTextNode)
            End If
            If Me.FBackBatteryQty >= 0 Then
                NumNode = Doc.CreateElement("BatteryDisable")
                ModelNode.AppendChild(NumNode)
                NumTextNode = Doc.CreateTextNode(Me.FBackBatteryQty.ToString())
                NumNode.AppendChild(NumTextNode)
            End If
            If Me.FBackInterfaceQty >= 0 Then
                NumNode = Doc.CreateElement("Interface")
                ModelNode.AppendChild(NumNode)
                NumTextNode = Doc.CreateTextNode(Me.FBackInterfaceQty.ToString())
                NumNode.AppendChild(NumTextNode)
            End If
            If Me.FBackOuttabInterfaceQty >= 0 Then
                NumNode = Doc.CreateElement("OuttabInterface")
                ModelNode.AppendChild(NumNode)
                NumTextNode = Doc.CreateTextNode(Me.FBackOuttabInterfaceQty.ToString())
                NumNode.AppendChild(NumTextNode)
            End If
            If Me.FBackPowerBoxQty >= 0 Then
                NumNode = Doc.CreateElement("OuttabPowerBox")
                ModelNode.AppendChild(NumNode)
                NumTextNode = Doc.CreateTextNode(Me.FBackPowerBoxQty.ToString())
                NumNode.AppendChild(NumTextNode)
            End If
        End If

        ''モーターが基本構成品は許容オプション品で項目値がVar値で管理している場合かつ
        ''連番がGV以降のとき ＆ RS232C 
        ComboBoxNode = Doc.CreateElement("ComboBox")
        Node.AppendChild(ComboBoxNode)
        'ケーブ長 
        Dim item As New DictionaryEntry()
        Dim OptionSelectItem As TOptionSelectValue

        item = DirectCast(ComboBoxCableLength.Items(ComboBoxCableLength.SelectedIndex), DictionaryEntry)
        OptionSelectItem = TryCast(item.Value, TOptionSelectValue)
        IDNode = Doc.CreateElement("CableLength")
        ComboBoxNode.AppendChild(IDNode)
        IDTextNode = Doc.CreateTextNode(OptionSelectItem.ID.ToString())
        IDNode.AppendChild(IDTextNode)
        'ケーブルコネクタ形状
        item = DirectCast(ComboBoxCableConector.Items(ComboBoxCableConector.SelectedIndex), DictionaryEntry)
        OptionSelectItem = TryCast(item.Value, TOptionSelectValue)
        IDNode = Doc.CreateElement("CableConector")
        ComboBoxNode.AppendChild(IDNode)
        IDTextNode = Doc.CreateTextNode(OptionSelectItem.ID.ToString())
        IDNode.AppendChild(IDTextNode)
        'センサの信号
        item = DirectCast(Me.ComboBoxInterface.Items(Me.ComboBoxInterface.SelectedIndex), DictionaryEntry)
        OptionSelectItem = TryCast(item.Value, TOptionSelectValue)
        IDNode = Doc.CreateElement("Interface")
        ComboBoxNode.AppendChild(IDNode)
        IDTextNode = Doc.CreateTextNode(OptionSelectItem.ID.ToString())
        IDNode.AppendChild(IDTextNode)
        'ユーザー設定
        item = DirectCast(Me.ComboBoxManual.Items(Me.ComboBoxManual.SelectedIndex), DictionaryEntry)
        OptionSelectItem = TryCast(item.Value, TOptionSelectValue)
        IDNode = Doc.CreateElement("Manual")
        ComboBoxNode.AppendChild(IDNode)
        IDTextNode = Doc.CreateTextNode(OptionSelectItem.ID.ToString())
        IDNode.AppendChild(IDTextNode)
        'データ設定ソフト
        item = DirectCast(Me.ComboBoxSoftware.Items(Me.ComboBoxSoftware.SelectedIndex), DictionaryEntry)
        OptionSelectItem = TryCast(item.Value, TOptionSelectValue)
        IDNode = Doc.CreateElement("Software")
        ComboBoxNode.AppendChild(IDNode)
        IDTextNode = Doc.CreateTextNode(OptionSelectItem.ID.ToString())
        IDNode.AppendChild(IDTextNode)
        ' Setter cable elements are written only for brushless motors. The plain setter pair also
        ' requires "GV" or "KV" in FunctionValue (a case-sensitive IndexOf). For example, "GV2"
        ' writes both pairs, while a value with neither writes only the SetterB pair.
        If Motor.IsBrushless = True Then
            If (Motor.FunctionValue.IndexOf("GV") <> -1 Or Motor.FunctionValue.IndexOf("KV") <> -1) = True Then

                'ケーブ長 セッタﾞー
                item = DirectCast(ComboBoxSetterCableLength.Items(ComboBoxSetterCableLength.SelectedIndex), DictionaryEntry)
                OptionSelectItem = TryCast(item.Value, TOptionSelectValue)
                IDNode = Doc.CreateElement("SetterCableLength")
                ComboBoxNode.AppendChild(IDNode)
                IDTextNode = Doc.CreateTextNode(OptionSelectItem.ID.ToString())
                IDNode.AppendChild(IDTextNode)
                'ケーブルコネクタ形状 セッタﾞー
                item = DirectCast(Me.ComboBoxSetterCableConector.Items(Me.ComboBoxSetterCableConector.SelectedIndex), DictionaryEntry)
                OptionSelectItem = TryCast(item.Value, TOptionSelectValue)
                IDNode = Doc.CreateElement("SetterCableConector")
                ComboBoxNode.AppendChild(IDNode)
                IDTextNode = Doc.CreateTextNode(OptionSelectItem.ID.ToString())
                IDNode.AppendChild(IDTextNode)
            End If
            'ケーブ長 セッタﾞー不良
            item = DirectCast(ComboBoxSetterBCableLength.Items(ComboBoxSetterBCableLength.SelectedIndex), DictionaryEntry)
            OptionSelectItem = TryCast(item.Value, TOptionSelectValue)
            IDNode = Doc.CreateElement("SetterBCableLength")
            ComboBoxNode.AppendChild(IDNode)
            IDTextNode = Doc.CreateTextNode(OptionSelectItem.ID.ToString())
            IDNode.AppendChild(IDTextNode)
            'ケーブルコネクタ形状  セッタﾞー不良
            item = DirectCast(Me.ComboBoxSetterBCableConector.Items(Me.ComboBoxSetterBCableConector.SelectedIndex), DictionaryEntry)
            OptionSelectItem = TryCast(item.Value, TOptionSelectValue)
            IDNode = Doc.CreateElement("SetterBCableConector")
            ComboBoxNode.AppendChild(IDNode)
            IDTextNode = Doc.CreateTextNode(OptionSelectItem.ID.ToString())
            IDNode.AppendChild(IDTextNode)
        End If
        ' RS232C is written only for non-brushless motors; SetStatus always looks for it, and a
        ' missing element is skipped.
        If Motor.IsBrushless = False Then
            'RS232C
            item = DirectCast(Me.ComboBoxRS232C.Items(Me.ComboBoxRS232C.SelectedIndex), DictionaryEntry)
            OptionSelectItem = TryCast(item.Value, TOptionSelectValue)
            IDNode = Doc.CreateElement("RS232C")
            ComboBoxNode.AppendChild(IDNode)
            IDTextNode = Doc.CreateTextNode(OptionSelectItem.ID.ToString())
            IDNode.AppendChild(IDTextNode)
        End If
        'RS485
        item = DirectCast(Me.ComboBoxRS485.Items(Me.ComboBoxRS485.SelectedIndex), DictionaryEntry)
        OptionSelectItem = TryCast(item.Value, TOptionSelectValue)
        RJ45Node = Doc.CreateElement("RS485")
        ComboBoxNode.AppendChild(RJ45Node)
        RJ45TextNode = Doc.CreateTextNode(OptionSelectItem.ID.ToString())
        RJ45Node.AppendChild(RJ45TextNode)

        ' Holds one child per group-box list, each filled by SaveGroupBoxList with the checked
        ' parts only.
        Dim parentNode As Xml.XmlElement
        parentNode = Doc.CreateElement("GroupBox")
        Node.AppendChild(parentNode)

        'ケーブル種類
        Element = Doc.CreateElement("Cable")
        parentNode.AppendChild(Element)
        Call SaveGroupBoxList(Element, _
            Doc, Me.FCableGroupBoxList)
        ' The two setter cable lists are saved only for brushless motors, matching the condition
        ' SetStatus uses to read them.
        If Motor.IsBrushless = True Then
            Dim ElementCableSetter As Xml.XmlElement
            ElementCableSetter = Doc.CreateElement("SetterCable")
            parentNode.AppendChild(ElementCableSetter)
            Call SaveGroupBoxList(ElementCableSetter, _
            Doc, Me.FSetterCableGroupBoxList)

            Dim ElementCableSetterB As Xml.XmlElement
            ElementCableSetterB = Doc.CreateElement("SetterBCable")
            parentNode.AppendChild(ElementCableSetterB)
            Call SaveGroupBoxList(ElementCableSetterB, _
            Doc, Me.FSetterBCableGroupBoxList)

        End If
        'インタフェース
        Element = Doc.CreateElement("Interface")
        parentNode.AppendChild(Element)
        Call SaveGroupBoxList(Element, _
            Doc, Me.FInterfaceGroupBoxList)
        'バッテリーフォルダー
        Element = Doc.CreateElement("Battery")
        parentNode.AppendChild(Element)
        Call SaveGroupBoxList(Element, _
            Doc, Me.FBatteryGroupBoxList)

        'ユーザー設定
        Element = Doc.CreateElement("Manual")
        parentNode.AppendChild(Element)
        Call SaveGroupBoxList(Element, _
            Doc, Me.FManualGroupBoxList)
        'データ設定ソフト
        Element = Doc.CreateElement("Software")
        parentNode.AppendChild(Element)
        Call SaveGroupBoxList(Element, _
            Doc, Me.FSoftwareGroupBoxList)
        'パワーボックス
        Element = Doc.CreateElement("PowerBox")
        parentNode.AppendChild(Element)
        Call SaveGroupBoxList(Element, _
            Doc, Me.FPowerBoxGroupBoxList)

        'RS232C
        Element = Doc.CreateElement("RS232C")
        parentNode.AppendChild(Element)
        Call SaveGroupBoxList(Element, Doc, _
                          Me.FRS232CGroupBoxList)

        'RS485
        Element = Doc.CreateElement("RS485")
        parentNode.AppendChild(Element)
        Call SaveGroupBoxList(Element, _
            Doc, Me.FRS485GroupBoxList)

        'その他
        Element = Doc.CreateElement("Etc")
        parentNode.AppendChild(Element)
        Call SaveGroupBoxList(Element, _
            Doc, FEtcGroupBoxList)

    End Sub

    ''' <summary>
    ''' Writes one &lt;Parts id="ID"&gt;index&lt;/Parts&gt; element for each entry whose CheckFlag
    ''' is True, with the price combo box's SelectedIndex as its text. Unchecked entries leave
    ''' nothing, so a restore keeps them as Init set them. For example, entries ID 3 (checked, index
    ''' 2) and ID 5 (unchecked) give only &lt;Parts id="3"&gt;2&lt;/Parts&gt;; an empty list writes
    ''' nothing. Every list item must be a TOptionSelectGroupBox or DirectCast throws.
    ''' </summary>
    Public Sub SaveGroupBoxList(Node As System.Xml.XmlElement, Doc As System.Xml.XmlDocument, List As List(Of Object))

        Dim i As Integer
        Dim Value As TOptionSelectGroupBox
        Dim parentNode As Xml.XmlElement
        Dim IDNode As Xml.XmlAttribute
        i = 0
        While (i <= List.Count - 1)
            Value = DirectCast(List(i), TOptionSelectGroupBox)
            If Value.CheckFlag = True Then
                parentNode = Doc.CreateElement("Parts")
                Node.AppendChild(parentNode)
                IDNode = Doc.CreateAttribute("id")
                ' The integer ID and the SelectedIndex below are converted to strings implicitly.
                IDNode.Value = Value.ID
                parentNode.Attributes.Append(IDNode)
                parentNode.InnerText = Value.FComboBoxPriceNumber.SelectedIndex
            End If

            i = i + 1
        End While

    End Sub

    ''' <summary>
    ''' Shows the motor's SeriesValue in black text; the colour is set on each hover because the
    ''' same ToolTip1 is turned red by LabelAlertValue.
    ''' </summary>
    Private Sub PanelMotorType_MouseHover(sender As Object, e As System.EventArgs) Handles PanelMotorType.MouseHover
        ToolTip1.ForeColor = Color.Black
        ToolTip1.SetToolTip(PanelMotorType, FMotor.SeriesValue)
    End Sub
    Private Sub PanelMotorType_MouseLeave(sender As Object, e As System.EventArgs) Handles PanelMotorType.MouseLeave

    End Sub

    ''' <summary>
    ''' Init runs first, so any element missing from Node leaves its control in the Init state. The
    ''' method returns after Init when FMotor is Nothing. The order is combo boxes, battery folder,
    ''' group boxes, quantities, comment, title and panel texts. Panel texts are assigned last, so
    ''' the saved text is what remains, whatever the earlier handler calls set. Doc is not used
    ''' here.
    ''' </summary>
    Public Sub SetStatus(Node As System.Xml.XmlElement, Optional Doc As System.Xml.XmlDocument = Nothing)

        Dim ProductNode As Xml.XmlNode
        Dim ComboBoxNode As Xml.XmlNode
        Dim GroupBoxNode As Xml.XmlNode

        Init()

        If FMotor Is Nothing Then
            Return
        End If

        ' SetStatesToComboBox returns on a Nothing node, so each absent child element is skipped
        ' on its own.
        ComboBoxNode = Node.SelectSingleNode("ComboBox")
        If (ComboBoxNode IsNot Nothing) Then
            Call SetStatesToComboBox(ComboBoxNode.SelectSingleNode("CableLength"), Me.ComboBoxCableLength)

            Call SetStatesToComboBox(ComboBoxNode.SelectSingleNode("CableConector"), Me.ComboBoxCableConector)

            ' The setter combo boxes are restored for any brushless motor, without the GV/KV check
            ' SaveStatus uses; elements that were not written come back as Nothing and are
            ' ignored.
            If Motor.IsBrushless = True Then
                'ケーブル(Setter)
                Call SetStatesToComboBox(ComboBoxNode.SelectSingleNode("SetterCableLength"), Me.ComboBoxSetterCableLength)

                Call SetStatesToComboBox(ComboBoxNode.SelectSingleNode("SetterCableConector"), Me.ComboBoxSetterCableConector)

                Call SetStatesToComboBox(ComboBoxNode.SelectSingleNode("SetterBCableLength"), Me.ComboBoxSetterBCableLength)

                Call SetStatesToComboBox(ComboBoxNode.SelectSingleNode("SetterBCableConector"), Me.ComboBoxSetterBCableConector)
            End If

            'インタフェース
            Call SetStatesToComboBox(ComboBoxNode.SelectSingleNode("Interface"), Me.ComboBoxInterface)
            'ユーザー設定
            Call SetStatesToComboBox(ComboBoxNode.SelectSingleNode("Manual"), Me.ComboBoxManual)
            'データ設定ソフト
            Call SetStatesToComboBox(ComboBoxNode.SelectSingleNode("Software"), Me.ComboBoxSoftware)

            'RS232C
            Call SetStatesToComboBox(ComboBoxNode.SelectSingleNode("RS232C"), Me.ComboBoxRS232C)

            'RS485
            Call SetStatesToComboBox(ComboBoxNode.SelectSingleNode("RS485"), Me.ComboBoxRS485)

        End If

        'フレームサイズ(バッテリーフォルダー)
        If (Me.CheckBoxBatteryFolder.Enabled = True) Then
            ' Receives the status element itself, since BatteryFolder and BackUpQty are direct
            ' children of it.
            Call SetStatesToBatteryFolder(Node)
        End If

        GroupBoxNode = Node.SelectSingleNode("GroupBox")
        If (GroupBoxNode IsNot Nothing) Then
            'ケーブル種類
            Call SetStatesToGroupBoxList(GroupBoxNode.SelectSingleNode("Cable"), _
                Me.FCableGroupBoxList)

            If Motor.IsBrushless = True Then
                'Setter
                Call SetStatesToGroupBoxList(GroupBoxNode.SelectSingleNode("SetterCable"), _
                    Me.FSetterCableGroupBoxList)
                'Setter
                Call SetStatesToGroupBoxList(GroupBoxNode.SelectSingleNode("SetterBCable"), _
                    Me.FSetterBCableGroupBoxList)
            End If

            'インタフェース
            Call SetStatesToGroupBoxList(GroupBoxNode.SelectSingleNode("Interface"), _
                Me.FInterfaceGroupBoxList)
            'バッテリーフォルダー
            Call SetStatesToGroupBoxList(GroupBoxNode.SelectSingleNode("Battery"), _
                FBatteryGroupBoxList)

            'ユーザー設定
            Call SetStatesToGroupBoxList(GroupBoxNode.SelectSingleNode("Manual"), _
                FManualGroupBoxList)
            'データ設定ソフト
            Call SetStatesToGroupBoxList(GroupBoxNode.SelectSingleNode("Software"), _
                FSoftwareGroupBoxList)
            'パワーボックス
            Call SetStatesToGroupBoxList(GroupBoxNode.SelectSingleNode("PowerBox"), _
                Me.FPowerBoxGroupBoxList)

            'RS232C
            Call SetStatesToGroupBoxList(GroupBoxNode.SelectSingleNode("RS232C"), _
                Me.FRS232CGroupBoxList)

            'RS485
            Call SetStatesToGroupBoxList(GroupBoxNode.SelectSingleNode("RS485"), _
             FRS485GroupBoxList)

            'その他
            Call SetStatesToGroupBoxList(GroupBoxNode.SelectSingleNode("Etc"), _
             FEtcGroupBoxList)
        End If

        ' CInt throws on text that is not a number. Only the upper bound is checked, so a stored
        ' -1 sets SelectedIndex to -1 and clears the selection. The change handler is then called
        ' directly, with a Nothing sender, so its logic runs for the restored index.
        Dim Num As Integer
        ProductNode = Node.SelectSingleNode("MotorQty")
        If (ProductNode IsNot Nothing) Then
            Num = CInt(ProductNode.InnerText)
            If Me.ComboBoxMotorQty.Items.Count > Num Then
                Me.ComboBoxMotorQty.SelectedIndex = Num
                Call ComboBoxMotorQtyChange(Nothing, New EventArgs)
            End If
        End If


        ProductNode = Node.SelectSingleNode("AmpQty")
        If (ProductNode IsNot Nothing) Then
            Num = CInt(ProductNode.InnerText)
            If Me.ComboBoxAmpQty.Items.Count > Num Then
                Me.ComboBoxAmpQty.SelectedIndex = Num
                Call ComboBoxAmpQtyChange(Nothing, New EventArgs)
            End If
        End If

        ' FMemoEdit is True only while the text is assigned. FCommentBuff receives the text as the
        ' control holds it after the assignment.
        ProductNode = Node.SelectSingleNode("Comment")
        If (ProductNode IsNot Nothing) Then
            Dim Tmp As List(Of String) = New List(Of String)
            Try
                Tmp.AddRange(ProductNode.InnerText.Split(CChar(vbCr)))
                FMemoEdit = True
                Me.MemoComment.Text = ProductNode.InnerText
                FCommentBuff = Me.MemoComment.Text
                FMemoEdit = False
            Finally
                Tmp.Clear()
            End Try
        End If

        ' Only the field is set; the title is not shown in any control here.
        ProductNode = Node.SelectSingleNode("PrintTitle")
        If (ProductNode IsNot Nothing) Then
            FPrintTitle = ProductNode.InnerText
        End If

        'アンプ型式
        ProductNode = Node.SelectSingleNode("AmpModel")
        If (ProductNode IsNot Nothing) Then
            Me.PanelAmpNumber.Text = ProductNode.InnerText
        End If
        'アンプ価格
        ProductNode = Node.SelectSingleNode("AmpPrice")
        If Not ProductNode Is Nothing Then
            Me.PanelAmpPrice.Text = ProductNode.InnerText
        End If

        'ギヤヘッド
        ProductNode = Node.SelectSingleNode("GearHeadModel")
        If Not ProductNode Is Nothing Then
            Me.PanelGearHead.Text = ProductNode.InnerText
        End If
        'ギヤヘッド価格
        ProductNode = Node.SelectSingleNode("GearHeadPrice")
        If Not ProductNode Is Nothing Then
            Me.PanelGearHeadPrice.Text = ProductNode.InnerText
        End If
    End Sub

    ''' <summary>
    ''' Returns without selecting or calling a handler when the node is missing or its ID is 0 or
    ''' below. Otherwise it selects the first item with that ID. The handler for the control is then
    ''' called whether or not a match was found, with Nothing for both arguments. For example, text
    ''' "12" with item IDs 0,5,12 selects index 2; for ComboBoxInterface it then runs
    ''' ComboBoxInterfaceChange.
    ''' </summary>
    Private Sub SetStatesToComboBox(Node As System.Xml.XmlNode, CBox As System.Windows.Forms.ComboBox)

        Dim i As Integer
        Dim Value As Integer
        Dim Item As DictionaryEntry
        Dim ItemValue As TOptionSelectValue

        If (Node Is Nothing) Then
            Return
        End If

        ' CInt throws on empty or non-numeric text, so the element must hold an integer.
        Value = CInt(Node.InnerText)
        If Value <= 0 Then
            Return
        End If

        i = 0
        While (i <= CBox.Items.Count - 1)
            ' Every item must be a DictionaryEntry whose Value is a TOptionSelectValue, or
            ' DirectCast throws InvalidCastException.
            Item = DirectCast(CBox.Items(i), DictionaryEntry)
            ItemValue = DirectCast(Item.Value, TOptionSelectValue)
            If ItemValue.ID = Value Then
                CBox.SelectedIndex = i
                Exit While
            End If
            i = i + 1
        End While
        ' The dispatch is by control name. The comparison ignores case under Option Compare Text,
        ' and a name that matches no branch only gets the selection change.
        If CBox.Name = "ComboBoxCableLength" Then
            Call ComboBoxCableLengthChange(Nothing, Nothing)
        End If

        If CBox.Name = "ComboBoxCableConector" Then
            Call ComboBoxCableConectorChange(Nothing, Nothing)
        End If

        If CBox.Name = "ComboBoxSetterCableLength" Then
            Call ComboBoxSetterCableLengthChange(Nothing, Nothing)
        End If

        If CBox.Name = "ComboBoxSetterBCableLength" Then
            Call ComboBoxSetterBCableLengthChange(Nothing, Nothing)
        End If

        If CBox.Name = "ComboBoxSetterCableConector" Then
            Call ComboBoxSetterCableConectorChange(Nothing, Nothing)
        End If

        If CBox.Name = "ComboBoxSetterBCableConector" Then
            Call ComboBoxSetterBCableConectorChange(Nothing, Nothing)
        End If

        If CBox.Name = "ComboBoxInterface" Then
            Call ComboBoxInterfaceChange(Nothing, Nothing)
        End If

        If CBox.Name = "ComboBoxManual" Then
            Call ComboBoxManualChange(Nothing, Nothing)
        End If

        If CBox.Name = "ComboBoxSoftware" Then
            Call ComboBoxSoftwareChange(Nothing, Nothing)
        End If

        If CBox.Name = "ComboBoxRS232C" Then
            Call ComboBoxRS232CChange(Nothing, Nothing)
        End If

        If CBox.Name = "ComboBoxRS485" Then
            Call ComboBoxRS485Change(Nothing, Nothing)
        End If


        If CBox.Name = "ComboBoxRJ45" Then
            Call ComboBoxRJ45Change(Nothing, Nothing)
        End If


    End Sub


    ''' <summary>
    ''' The checkbox is assigned only when its state differs, but CheckBoxBatteryFolderClick is
    ''' always called. This click handler runs before the BackUpQty values below are read, so it
    ''' sees the fields' previous values. A missing BatteryFolder element skips the backup counts as
    ''' well.
    ''' </summary>
    Private Sub SetStatesToBatteryFolder(Node As System.Xml.XmlNode)

        Dim Value As Boolean
        Dim ValueNode As Xml.XmlNode


        ValueNode = Node.SelectSingleNode("BatteryFolder")
        If (ValueNode Is Nothing) Then
            Return
        End If

        ' Only the text "1" checks the box; any other text, including empty, unchecks it.
        Value = (ValueNode.InnerText = "1")
        If Value <> Me.CheckBoxBatteryFolder.Checked Then
            Me.CheckBoxBatteryFolder.Checked = Value
        End If
        Call CheckBoxBatteryFolderClick(Nothing, New EventArgs)

        ' Each backup count is optional; absent children keep the field's current value, and
        ' present ones must hold integers for CInt.
        ValueNode = Node.SelectSingleNode("BackUpQty")
        If (ValueNode Is Nothing) Then
            Return
        End If
        Dim ChildValueNode As Xml.XmlNode
        ChildValueNode = ValueNode.SelectSingleNode("BatteryEnable")
        If (ChildValueNode IsNot Nothing) Then FBackBatteryGroupBoxValue.DefaultCheck = CInt(ChildValueNode.InnerText)
        ChildValueNode = ValueNode.SelectSingleNode("BatteryDisable")
        If (ChildValueNode IsNot Nothing) Then FBackBatteryQty = CInt(ChildValueNode.InnerText)
        ChildValueNode = ValueNode.SelectSingleNode("Interface")
        If (ChildValueNode IsNot Nothing) Then FBackInterfaceQty = CInt(ChildValueNode.InnerText)
        ChildValueNode = ValueNode.SelectSingleNode("OuttabInterface")
        If (ChildValueNode IsNot Nothing) Then FBackOuttabInterfaceQty = CInt(ChildValueNode.InnerText)
        ChildValueNode = ValueNode.SelectSingleNode("OuttabPowerBox")
        If (ChildValueNode IsNot Nothing) Then FBackPowerBoxQty = CInt(ChildValueNode.InnerText)

    End Sub

    ''' <summary>
    ''' Handles each &lt;Parts&gt; child written by SaveGroupBoxList; other child nodes, such as
    ''' text or comment nodes, are skipped by name. For example, &lt;Parts id="3"&gt;2&lt;/Parts&gt;
    ''' finds the entry with ID 3 and, if its price combo box is not already at index 2, sets it to
    ''' 2 and calls ComboBoxOnChange. CheckFlag is not assigned here.
    ''' </summary>
    Private Sub SetStatesToGroupBoxList(Node As System.Xml.XmlNode, List As List(Of Object))
        If (Node Is Nothing) Then Return

        Dim i As Integer
        Dim Value As TOptionSelectGroupBox
        Dim ValueNode As Xml.XmlNode
        Dim ValueElement As Xml.XmlElement
        Dim ValueId As Integer
        Dim ValueNum As Integer
        Dim j As Integer

        For i = 0 To Node.ChildNodes.Count - 1
            ValueNode = Node.ChildNodes.Item(i)
            If ValueNode.Name <> "Parts" Then Continue For

            ValueElement = DirectCast(ValueNode, Xml.XmlElement)
            ' GetAttribute returns an empty string when id is absent, which CInt cannot convert.
            ' IDs of 0 or below are skipped.
            ValueId = CInt(ValueElement.GetAttribute("id"))
            If ValueId <= 0 Then Continue For
            For j = 0 To List.Count - 1
                Value = DirectCast(List(j), TOptionSelectGroupBox)
                If Value.ID <> ValueId Then Continue For
                ' The index is not range-checked; a value outside the combo box's items makes the
                ' SelectedIndex assignment throw.
                ValueNum = CInt(ValueNode.InnerText)
                If Value.FComboBoxPriceNumber.SelectedIndex <> ValueNum Then
                    Value.FComboBoxPriceNumber.SelectedIndex = ValueNum
                    Value.ComboBoxOnChange(Nothing, New EventArgs)
                    ' The loop stops only after a change. When the index already matches, no
                    ' handler is called and the search goes on to later entries with the same ID.
                    Exit For
                End If
            Next
        Next

    End Sub


    ''' <summary>
    ''' Shows the alert label's own text in red, so text too long for the label can be read in full.
    ''' </summary>
    Private Sub LabelAlertValue_MouseHover(sender As Object, e As System.EventArgs) Handles LabelAlertValue.MouseHover
        ToolTip1.ForeColor = Color.Red
        ToolTip1.SetToolTip(LabelAlertValue, LabelAlertValue.Text)
    End Sub

End Class
