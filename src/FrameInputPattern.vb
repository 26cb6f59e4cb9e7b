' Provides a frame that edits a drive pattern in one of four grids (straight or rolling behavior,
' each with a speed or a position pattern) and plots the visible grid on ChartSpeed. All four
' grids are docked over the same panel, and only the one picked by FBehavior and the
' ComboBoxPattern index is shown. The grids call back into ShowDrivePatternGraph when a cell
' changes and into UpdateChartHighlightRange when clicked. Initialize must run after construction
' and before other calls, because it creates the Query shared by the grids and loads captions and
' combo contents. FGridUpdatingFlag suppresses redraws during bulk edits and FInitializeFlg
' suppresses copying data between grids, while SaveStatus and SetStatus round-trip everything
' through XML. Option Compare Text makes the string comparisons below, such as the XML name checks
' in SetStatus, case-insensitive.
Option Compare Text

Public Class FrameInputPattern

    ''' <summary>
    ''' Created in Initialize and handed to all four grids, so every grid and the caption lookups
    ''' here share one query object and its current SQL and parameters.
    ''' </summary>
    Private Query As TADOQuery
    ''' <summary>
    ''' Chooses the straight or rolling pair of grids; combined with the ComboBoxPattern index it
    ''' decides which grid GetCurrentGrid and GetPreviousGrid return.
    ''' </summary>
    Private FBehavior As CarryValue.TBehavior
    Private FStraightPositionGrid As InputPatternPositionGrid.TInputPatternStraightPositionGrid
    Private FStraightSpeedGrid As InputPatternSpeedGrid.TInputPatternStraightSpeedGrid
    Private FRollingSpeedGrid As InputPatternSpeedGrid.TInputPatternRollingSpeedGrid
    Private FRollingPositionGrid As InputPatternPositionGrid.TInputPatternRollingPositionGrid
    Private FMeasureManager As Measure.TMeasureManager
    ''' <summary>
    ''' While True, ShowDrivePatternGraph returns at once and ComboBoxSigmoidalCurveChange skips its
    ''' chart redraw, so bulk grid changes redraw only once afterwards.
    ''' </summary>
    Private FGridUpdatingFlag As Boolean
    ''' <summary>
    ''' One hidden drop-down list owned by this frame; ComboBoxPatternChange gives it to whichever
    ''' grid becomes current.
    ''' </summary>
    Private ComboBoxGrid As ComboBox
    ''' <summary>
    ''' Pattern index that was shown before the latest change; GetPreviousGrid uses it to find the
    ''' grid whose path is copied into the newly selected grid.
    ''' </summary>
    Private FComboBoxPatternPreIndex As Integer
    ''' <summary>
    ''' While True, ComboBoxPatternChange switches grids without copying the path from the previous
    ''' grid.
    ''' </summary>
    Private FInitializeFlg As Boolean
    ''' <summary>
    ''' Only when True does ComboBoxPatternChange move keyboard focus to the grid it has just shown.
    ''' </summary>
    Private FFrameShowState As Boolean
    Private Const BRUSHLESS As Integer = 2

    Public Property FrameShowState() As Boolean
        Get
            Return FFrameShowState
        End Get
        Set(ByVal value As Boolean)
            FFrameShowState = value
        End Set
    End Property

    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        '
        FStraightSpeedGrid = New InputPatternSpeedGrid.TInputPatternStraightSpeedGrid
        ' Every grid fills the same PanelGrid, so grids overlap and visibility alone decides which
        ' one the user sees; cell edits redraw the chart and clicks move the highlight band.
        FStraightSpeedGrid.Parent = PanelGrid
        FStraightSpeedGrid.AutoSize = False
        FStraightSpeedGrid.Dock = DockStyle.Fill
        FStraightSpeedGrid.SetUpdateCellValueFunction(AddressOf ShowDrivePatternGraph)
        FStraightSpeedGrid.SetCallBackGridOnClick(AddressOf UpdateChartHighlightRange)
        FStraightSpeedGrid.PopupMenu = PopupMenuGrid
        '
        FRollingSpeedGrid = New InputPatternSpeedGrid.TInputPatternRollingSpeedGrid
        FRollingSpeedGrid.Parent = PanelGrid
        FRollingSpeedGrid.AutoSize = False
        FRollingSpeedGrid.Dock = DockStyle.Fill
        FRollingSpeedGrid.SetUpdateCellValueFunction(AddressOf ShowDrivePatternGraph)
        FRollingSpeedGrid.SetCallBackGridOnClick(AddressOf UpdateChartHighlightRange)
        FRollingSpeedGrid.PopupMenu = PopupMenuGrid
        '
        FRollingPositionGrid = New InputPatternPositionGrid.TInputPatternRollingPositionGrid
        FRollingPositionGrid.Parent = PanelGrid
        FRollingPositionGrid.AutoSize = False
        FRollingPositionGrid.Dock = DockStyle.Fill
        FRollingPositionGrid.SetUpdateCellValueFunction(AddressOf ShowDrivePatternGraph)
        FRollingPositionGrid.SetCallBackGridOnClick(AddressOf UpdateChartHighlightRange)
        FRollingPositionGrid.PopupMenu = PopupMenuGrid
        '
        FStraightPositionGrid = New InputPatternPositionGrid.TInputPatternStraightPositionGrid
        FStraightPositionGrid.Parent = PanelGrid
        FStraightPositionGrid.AutoSize = False
        FStraightPositionGrid.Dock = DockStyle.Fill
        FStraightPositionGrid.SetUpdateCellValueFunction(AddressOf ShowDrivePatternGraph)
        FStraightPositionGrid.SetCallBackGridOnClick(AddressOf UpdateChartHighlightRange)
        FStraightPositionGrid.PopupMenu = PopupMenuGrid
        '
        ComboBoxGrid = New ComboBox
        ComboBoxGrid.Parent = PanelGrid
        ComboBoxGrid.Visible = False
        ComboBoxGrid.DropDownStyle = ComboBoxStyle.DropDownList
        '
        PanelClient.BackColor = Color.Gray
        PanelGrid.Width = PanelClient.Width
        '
    End Sub

    Public Sub Initialize()
        '
        FInitializeFlg = True
        '
        Dim Con As OleDb.OleDbConnection = New OleDb.OleDbConnection
        Con = FormMain.ADOConnection
        ' The query is bound to the connection held by FormMain, so that connection must exist
        ' before Initialize is called.
        Query = New TADOQuery(Con)
        FStraightPositionGrid.SetQuery(Query)
        FRollingPositionGrid.SetQuery(Query)
        FStraightSpeedGrid.SetQuery(Query)
        FRollingSpeedGrid.SetQuery(Query)
        ' Runs ComboBoxPatternChange with FInitializeFlg already True, so no data is copied; if
        ' the pattern combo has no selection yet, GetCurrentGrid yields Nothing and the grid setup
        ' is skipped.
        SetBehavior(CarryValue.TBehavior.tbRolling)
        FGridUpdatingFlag = False
        FFrameShowState = False
        '
        Dim dict As Object = CreateObject("Scripting.Dictionary")
        Dim i As Integer
        'Language Setting
        Query.DatasetClear()
        Query.SQLClear()
        Query.SQL = "select msg_value, msg_symbol, msg_cd, msg_control from s_message where msg_class=? order by msg_cd"
        Query.SetAdapter()
        Query.SetParam.SelectCommand.Parameters.Add("@msg_class", OleDb.OleDbType.VarChar).Value = "frame_input_pattern"
        Query.Open()
        For i = 0 To Query.DataTable.Rows.Count - 1
            dict(Query.DataTable.Rows(i).Item("msg_control").ToString) = Query.DataTable.Rows(i).Item("msg_value").ToString
        Next
        Query.DatasetClear()
        '
        LabelDrivePattern.Text = CStr(dict("LabelDrivePattern"))
        ' For product type 2 the sigmoidal curve and modulus controls are hidden; their captions
        ' are still assigned below.
        If FormMain.intProductType = 2 Then
            LabelSigmoidalCurve.Visible = False
            ComboBoxSigmoidalCurve.Visible = False
            LabelModulus.Visible = False
            EditModulus.Visible = False
        End If
        LabelSigmoidalCurve.Text = CStr(dict("LabelSigmoidalCurve"))
        LabelModulus.Text = CStr(dict("LabelModulus"))
        ChartSpeed.Titles(0).Text = CStr(dict("ChartSpeed.Title"))
        ChartSpeed.ChartAreas(0).AxisX.Title = CStr(dict("ChartSpeed.BottomAxis"))
        Copy1ToolStripMenuItem.Text = CStr(dict("ActionGridCopyRow"))
        Cut1ToolStripMenuItem.Text = CStr(dict("ActionGridCutRow"))
        ActionGridPasteRow.Text = CStr(dict("ActionGridPasteRow"))
        Insert1ToolStripMenuItem1.Text = CStr(dict("ActionGridInsertRow"))
        Delete1ToolStripMenuItem.Text = CStr(dict("ActionGridDeleteRow"))
        BtnAllClear.Text = CStr(dict("ActionGridClearData"))
        '
        'ComboBoxPattern Setting
        ComboBoxPattern.Items.Clear()
        '
        'Language Setting
        Query.DatasetClear()
        Query.SQLClear()
        ' Loads the pattern names in msg_cd order; the position of each item matters, because
        ' index 0 is treated as the speed pattern and index 1 as the position pattern in
        ' GetCurrentGrid, GetPreviousGrid and SaveStatus.
        Query.SQL = "select msg_value, msg_symbol, msg_cd, msg_control from s_message where msg_class=? and msg_control=? order by msg_cd"
        Query.SetAdapter()
        Query.SetParam.SelectCommand.Parameters.Add("@msg_class", OleDb.OleDbType.VarChar).Value = "frame_input_pattern"
        Query.SetParam.SelectCommand.Parameters.Add("@msg_control", OleDb.OleDbType.VarChar).Value = "ComboBoxPattern"
        Query.Open()
        For i = 0 To Query.DataTable.Rows.Count - 1
            ComboBoxPattern.Items.Add(Query.DataTable.Rows(i).Item("msg_value"))
        Next
        Query.DatasetClear()
        Query.SQLClear()
        '
        ComboBoxPattern.SelectedIndex = 0
        AddHandler ComboBoxPattern.SelectedIndexChanged, AddressOf addEventComboBoxPatternChange
        FComboBoxPatternPreIndex = 0
        '
        'ComboBoxSigmoidalCurve Setting
        ComboBoxSigmoidalCurve.DisplayMember = "Value"
        ComboBoxSigmoidalCurve.ValueMember = "Key"
        Dim j As Integer
        Dim SigmoidalCurve As SigmoidalCurve.TSigmoidalCurve
        For j = 0 To SigmoidalCurve.GetList.Count - 1
            SigmoidalCurve = CType(SigmoidalCurve.GetList.Item(j), SigmoidalCurve.TSigmoidalCurve)
            ComboBoxSigmoidalCurve.Items.Add(New DictionaryEntry(SigmoidalCurve, SigmoidalCurve.DriveCaption))
        Next
        ComboBoxSigmoidalCurve.SelectedIndex = 0
        ' Applies the first curve explicitly, so TorqueValue and the modulus box match the initial
        ' selection.
        ComboBoxSigmoidalCurveChange(Nothing)
        '
        FInitializeFlg = False
        '
    End Sub

    Public Sub SetMeasureManager(ByVal MeasureManager As Measure.TMeasureManager)
        '
        FMeasureManager = MeasureManager
        '
    End Sub

    ''' <summary>
    ''' Stores the behavior and re-runs the pattern switch with FInitializeFlg forced True, so
    ''' changing behavior never copies a path between grids; Finally restores the caller's flag even
    ''' if the switch throws.
    ''' </summary>
    Public Sub SetBehavior(ByVal Behavior As CarryValue.TBehavior)
        '
        FBehavior = Behavior
        Dim LastState As Boolean = FInitializeFlg
        Try
            FInitializeFlg = True
            Me.ComboBoxPatternChange(Me)
        Finally
            FInitializeFlg = LastState
        End Try

        '
    End Sub

    ''' <summary>
    ''' Attached in Initialize to ComboBoxPattern.SelectedIndexChanged, so user selections and code
    ''' that sets SelectedIndex both land here.
    ''' </summary>
    Public Sub addEventComboBoxPatternChange(ByVal Sender As Object, ByVal e As EventArgs)
        '
        Me.ComboBoxPatternChange(Sender)
        '
    End Sub

    ' <summary>操作モード設定ComboBoxをクリックした時に発生</summary>
    Public Sub ComboBoxPatternChange(ByVal Sender As Object)
        '
        Dim Cursor As Cursor = System.Windows.Forms.Cursor.Current
        Me.Cursor = Cursors.WaitCursor
        '
        If Not FInitializeFlg AndAlso FComboBoxPatternPreIndex <> ComboBoxPattern.SelectedIndex Then
            Try
                Dim ExternalForceGridData As InputPatternGrid.TInputPatternGrid = Me.GetPreviousGrid
                Dim Path As List(Of Object) = ExternalForceGridData.GetPath
                Me.GetCurrentGrid.SetPath(Path)
                For i As Integer = 0 To Path.Count - 1
                    Path(i) = Nothing
                Next
                Path.Clear()
            Catch ex As Exception
                ' On a failed conversion the user gets Yes/No/Cancel with No as default; anything
                ' but Yes restores the old index and stops. That assignment raises
                ' SelectedIndexChanged again, but the index then equals FComboBoxPatternPreIndex,
                ' so no second conversion is tried.
                Dim ret As DialogResult = MessageBox.Show(UnitErrorMessage.FErrorMessage.Get_(UnitErrorMessage.NOT_CONVERT_DRIVE_PATTERN), _
                                                            "", MessageBoxButtons.YesNoCancel, _
                                                            MessageBoxIcon.Question, _
                                                            MessageBoxDefaultButton.Button2)
                If ret <> Windows.Forms.DialogResult.Yes Then
                    ComboBoxPattern.SelectedIndex = FComboBoxPatternPreIndex
                    Exit Sub
                End If
            End Try
        End If
        '
        '全てのグリッドを見えなくする
        FStraightSpeedGrid.Visible = False
        FRollingSpeedGrid.Visible = False
        FRollingPositionGrid.Visible = False
        FStraightPositionGrid.Visible = False
        '
        Dim CurrentGrid As InputPatternGrid.TInputPatternGrid = Me.GetCurrentGrid
        If CurrentGrid IsNot Nothing Then
            CurrentGrid.Visible = True
            CurrentGrid.SetComboBox(ComboBoxGrid)
            CurrentGrid.UpdateColCount()
            CalcDischarge.TCalcCarryValue.Get_.SetExternalForceColDataList(CurrentGrid.ExternalForceGridData.Cols)
            ShowDrivePatternGraph()
            '見た目のアクティブセルの位置を変える
            CurrentGrid.Rows(3).Selected = True
            CurrentGrid.Columns(1).Selected = True
            CurrentGrid.CurrentCell = CurrentGrid.Item(1, 3)
            CurrentGrid.GridClick()
            CurrentGrid.ClearSelectedRows()
            '
        End If
        '
        FComboBoxPatternPreIndex = ComboBoxPattern.SelectedIndex
        '
        If FFrameShowState Then
            Me.GetCurrentGrid().Focus()
        End If
        '
        Me.Cursor = Cursor
    End Sub

    ''' <summary>
    ''' Draws Series(0) as a band over the time range PreTime to CurTime, using the Y axis limits
    ''' left by the last chart draw. The series stays hidden when the range is reversed or CurTime
    ''' is 0.
    ''' </summary>
    Public Sub UpdateChartHighlightRange(ByVal PreTime As Double, ByVal CurTime As Double)
        ChartSpeed.Series(0).Points.Clear()
        ChartSpeed.Series(0).Enabled = False
        If PreTime > CurTime Then Exit Sub
        If CurTime = 0 Then Exit Sub
        ChartSpeed.Series(0).Enabled = True
        Dim Value As Double
        Value = ChartSpeed.ChartAreas(0).AxisY.Maximum
        ChartSpeed.Series(0).Points.AddXY(PreTime, Value)
        ChartSpeed.Series(0).Points.AddXY(CurTime, Value)
        ' The lower edge is added only when the axis goes below zero. For example, PreTime 1,
        ' CurTime 2.5 and axis -10 to 50 give (1,50), (2.5,50), (1,-10), (2.5,-10); with a minimum
        ' of 0 only the top two points are added.
        Value = ChartSpeed.ChartAreas(0).AxisY.Minimum
        If Value < 0 Then
            ChartSpeed.Series(0).Points.AddXY(PreTime, Value)
            ChartSpeed.Series(0).Points.AddXY(CurTime, Value)
        End If
        '
    End Sub

    ''' <summary>
    ''' Doc creates every node here, so despite being optional it must be passed, as the document
    ''' that owns Node.
    ''' </summary>
    Public Sub SaveStatus(ByVal Node As Xml.XmlNode, Optional ByVal Doc As Xml.XmlDocument = Nothing)
        Dim ChildNode As Xml.XmlNode
        Dim Element As Xml.XmlElement
        Dim TextElement As Xml.XmlText

        Element = Doc.CreateElement(XML_CONST.XML_PATTERN_SELECTED_TYPE)
        ChildNode = Node.AppendChild(Element)
        ' Any index other than 0 is saved as the position type.
        If ComboBoxPattern.SelectedIndex = 0 Then
            TextElement = Doc.CreateTextNode(XML_CONST.XML_PATTERN_TYPE_SPEED)
        Else
            TextElement = Doc.CreateTextNode(XML_CONST.XML_PATTERN_TYPE_POSITION)
        End If
        ChildNode.AppendChild(TextElement)

        Dim SigmoidalCurveElement As Xml.XmlElement
        Dim DictEntry As DictionaryEntry
        Dim SigmoidalCurve As SigmoidalCurve.TSigmoidalCurve
        ' The curve is stored by its ID plus the raw modulus text, which SetStatus parses back and
        ' matches against the combo items.
        SigmoidalCurveElement = Doc.CreateElement("SigmoidalCurve")
        ChildNode = Node.AppendChild(SigmoidalCurveElement)
        Element = Doc.CreateElement("ID")
        SigmoidalCurveElement.AppendChild(Element)
        DictEntry = CType(ComboBoxSigmoidalCurve.SelectedItem, DictionaryEntry)
        SigmoidalCurve = CType(DictEntry.Key, SigmoidalCurve.TSigmoidalCurve)
        TextElement = Doc.CreateTextNode(SigmoidalCurve.ID.ToString)
        Element.AppendChild(TextElement)
        Element = Doc.CreateElement("Value")
        SigmoidalCurveElement.AppendChild(Element)
        TextElement = Doc.CreateTextNode(EditModulus.Text)
        Element.AppendChild(TextElement)

        ' All four grids are saved whatever the current behavior, each under its own grid element
        ' tagged with its behavior and type so SetStatus can route it back.
        Element = Doc.CreateElement(XML_CONST.XML_PATTERN_GRID)
        ChildNode = Node.AppendChild(Element)
        FRollingPositionGrid.SaveStatus(ChildNode, XML_CONST.XML_PATTERN_BEHAVIOR_ROLLING, XML_CONST.XML_PATTERN_TYPE_POSITION, Doc)
        Element = Doc.CreateElement(XML_CONST.XML_PATTERN_GRID)
        ChildNode = Node.AppendChild(Element)
        FRollingSpeedGrid.SaveStatus(ChildNode, XML_CONST.XML_PATTERN_BEHAVIOR_ROLLING, XML_CONST.XML_PATTERN_TYPE_SPEED, Doc)
        Element = Doc.CreateElement(XML_CONST.XML_PATTERN_GRID)
        ChildNode = Node.AppendChild(Element)
        FStraightPositionGrid.SaveStatus(ChildNode, XML_CONST.XML_PATTERN_BEHAVIOR_STRAIGHT, XML_CONST.XML_PATTERN_TYPE_POSITION, Doc)
        Node.AppendChild(ChildNode)
        Element = Doc.CreateElement(XML_CONST.XML_PATTERN_GRID)
        ChildNode = Node.AppendChild(Element)
        FStraightSpeedGrid.SaveStatus(ChildNode, XML_CONST.XML_PATTERN_BEHAVIOR_STRAIGHT, XML_CONST.XML_PATTERN_TYPE_SPEED, Doc)
        Node.AppendChild(ChildNode)

    End Sub

    ''' <summary>
    ''' Clears all four grids and resets both combos before reading, so anything absent from the XML
    ''' stays at its initial state. Redraws are held off until the end.
    ''' </summary>
    Public Sub SetStatus(ByVal Node As Xml.XmlNode, Optional ByVal Doc As Xml.XmlDocument = Nothing)
        Dim ChildNode As Xml.XmlNode = Nothing
        Dim ChildrenNode As Xml.XmlNodeList
        Dim GridNode As Xml.XmlNode = Nothing
        Dim GridNodeList As Xml.XmlNodeList
        Dim Type As String
        Dim Behavior As String
        Dim i As Integer, j As Integer

        Me.FStraightSpeedGrid.InitializeData()
        Me.FStraightPositionGrid.InitializeData()
        Me.FRollingSpeedGrid.InitializeData()
        Me.FRollingPositionGrid.InitializeData()
        ' Setting SelectedIndex raises SelectedIndexChanged, which runs ComboBoxPatternChange; its
        ' chart redraw is still allowed here because FGridUpdatingFlag is set only on the next
        ' lines.
        ComboBoxPattern.SelectedIndex = 0
        ComboBoxSigmoidalCurve.SelectedIndex = 0
        FGridUpdatingFlag = True
        Try
            ChildrenNode = Node.ChildNodes
            For i = 0 To ChildrenNode.Count - 1
                ChildNode = ChildrenNode.Item(i)
                If ChildNode.Name = XML_CONST.XML_PATTERN_SELECTED_TYPE Then
                    ' Each selected-type element switches the visible grid at once; the explicit
                    ' ComboBoxPatternChange call is still needed when the index does not change,
                    ' and its chart redraw is skipped because FGridUpdatingFlag is True.
                    If ChildNode.InnerText = XML_CONST.XML_PATTERN_TYPE_SPEED Then
                        ComboBoxPattern.SelectedIndex = 0
                        ComboBoxPatternChange(Nothing)
                        FComboBoxPatternPreIndex = 0
                    ElseIf ChildNode.InnerText = XML_CONST.XML_PATTERN_TYPE_POSITION Then
                        ComboBoxPattern.SelectedIndex = 1
                        ComboBoxPatternChange(Nothing)
                        FComboBoxPatternPreIndex = 1
                    End If
                ElseIf ChildNode.Name = XML_CONST.XML_PATTERN_GRID Then
                    Behavior = ""
                    Type = ""
                    ' A grid element is identified by its Behavior and Type children; an element
                    ' whose pair matches none of the four grids is ignored.
                    GridNodeList = ChildNode.ChildNodes
                    For j = 0 To GridNodeList.Count - 1
                        GridNode = GridNodeList.Item(j)
                        If GridNode.Name = XML_CONST.XML_PATTERN_BEHAVIOR Then
                            Behavior = GridNode.InnerText
                        End If
                        If GridNode.Name = XML_CONST.XML_PATTERN_TYPE Then
                            Type = GridNode.InnerText
                        End If
                    Next
                    If Behavior = XML_CONST.XML_PATTERN_BEHAVIOR_STRAIGHT And Type = XML_CONST.XML_PATTERN_TYPE_SPEED Then
                        FStraightSpeedGrid.SetStatus(ChildNode, Nothing)
                    ElseIf Behavior = XML_CONST.XML_PATTERN_BEHAVIOR_STRAIGHT And Type = XML_CONST.XML_PATTERN_TYPE_POSITION Then
                        FStraightPositionGrid.SetStatus(ChildNode, Nothing)
                    ElseIf Behavior = XML_CONST.XML_PATTERN_BEHAVIOR_ROLLING And Type = XML_CONST.XML_PATTERN_TYPE_SPEED Then
                        FRollingSpeedGrid.SetStatus(ChildNode, Nothing)
                    ElseIf Behavior = XML_CONST.XML_PATTERN_BEHAVIOR_ROLLING And Type = XML_CONST.XML_PATTERN_TYPE_POSITION Then
                        FRollingPositionGrid.SetStatus(ChildNode, Nothing)
                    End If
                End If
            Next
        Finally
            FGridUpdatingFlag = False
        End Try

        ' Read after the Finally block, so sigmoidal changes made here may redraw the chart.
        ChildNode = Node.SelectSingleNode("SigmoidalCurve")
        If Not ChildNode Is Nothing Then
            GridNode = ChildNode.SelectSingleNode("ID")
            If Not GridNode Is Nothing Then
                ' CInt throws on non-numeric ID text; an ID that matches no item leaves the first
                ' curve selected.
                Dim Code As Integer = CInt(GridNode.InnerText)
                For i = 0 To ComboBoxSigmoidalCurve.Items.Count - 1
                    Dim DictEntry As DictionaryEntry = CType(ComboBoxSigmoidalCurve.Items.Item(i), DictionaryEntry)
                    Dim SigmoidalCurve As SigmoidalCurve.TSigmoidalCurve = CType(DictEntry.Key, SigmoidalCurve.TSigmoidalCurve)
                    If Code = SigmoidalCurve.ID Then
                        ComboBoxSigmoidalCurve.SelectedIndex = i
                        Exit For
                    End If
                Next
                ComboBoxSigmoidalCurveChange(Nothing)
            End If
            GridNode = ChildNode.SelectSingleNode("Value")
            If Not GridNode Is Nothing Then
                ' Runs after the ID is applied, so a saved value replaces the fixed modulus
                ' written for a non-editable curve. The round trip through the formatter
                ' normalizes the text, and the resulting TextChanged stores it on the curve.
                EditModulus.Text = Utility.TFormater.Output.FloatToStr(Utility.TFormater.Input.StrToFloat(GridNode.InnerText))
            End If
        Else
            ComboBoxSigmoidalCurveChange(Nothing)
        End If

        ' Needed because every redraw during loading was suppressed by FGridUpdatingFlag.
        ShowDrivePatternGraph()


    End Sub

    ''' <summary>
    ''' Maps behavior and pattern index to a grid; an index other than 0 or 1, such as -1 when
    ''' nothing is selected, returns Nothing. Several callers use the result without checking.
    ''' </summary>
    Public Function GetCurrentGrid() As InputPatternGrid.TInputPatternGrid
        '
        GetCurrentGrid = Nothing
        '
        Select Case FBehavior
            Case CarryValue.TBehavior.tbStraight
                Select Case ComboBoxPattern.SelectedIndex
                    Case 0 : Return FStraightSpeedGrid
                    Case 1 : Return FStraightPositionGrid
                End Select
            Case CarryValue.TBehavior.tbRolling
                Select Case ComboBoxPattern.SelectedIndex
                    Case 0 : Return FRollingSpeedGrid
                    Case 1 : Return FRollingPositionGrid
                End Select
        End Select
    End Function

    ''' <summary>
    ''' Updates carry values in all four grids, not only the visible one.
    ''' </summary>
    Public Sub UpdateCarryValue()
        FStraightPositionGrid.UpdateCarryValue()
        FStraightSpeedGrid.UpdateCarryValue()
        FRollingSpeedGrid.UpdateCarryValue()
        FRollingPositionGrid.UpdateCarryValue()
    End Sub

    ''' <summary>
    ''' Same mapping as GetCurrentGrid, but driven by FComboBoxPatternPreIndex, so it names the grid
    ''' that was visible before the current selection.
    ''' </summary>
    Private Function GetPreviousGrid() As InputPatternGrid.TInputPatternGrid
        '
        GetPreviousGrid = Nothing
        '
        Select Case FBehavior
            Case CarryValue.TBehavior.tbStraight
                Select Case FComboBoxPatternPreIndex
                    Case 0 : GetPreviousGrid = FStraightSpeedGrid
                    Case 1 : GetPreviousGrid = FStraightPositionGrid
                End Select
            Case CarryValue.TBehavior.tbRolling
                Select Case FComboBoxPatternPreIndex
                    Case 0 : GetPreviousGrid = FRollingSpeedGrid
                    Case 1 : GetPreviousGrid = FRollingPositionGrid
                End Select
        End Select
    End Function

    Private Sub BtnAllClear_Click(ByVal sender As Object, ByVal e As EventArgs) _
                                                              Handles BtnAllClear.Click
        Me.ActionGridClearDataExecute(sender)
    End Sub

    ''' <summary>
    ''' Clears all four grids, including hidden ones. The flag is lowered before
    ''' ShowDrivePatternGraph so the chart redraws once, and lowered again in Finally in case a step
    ''' throws.
    ''' </summary>
    Public Sub ActionGridClearDataExecute(ByVal Sender As Object)
        '
        FGridUpdatingFlag = True
        Try
            FStraightPositionGrid.InitializeData()
            FStraightSpeedGrid.InitializeData()
            FRollingSpeedGrid.InitializeData()
            FRollingPositionGrid.InitializeData()
            '
            Me.GetCurrentGrid.Refresh()
            FGridUpdatingFlag = False
            ShowDrivePatternGraph()
            Me.GetCurrentGrid.GridClick()
        Finally
            FGridUpdatingFlag = False
        End Try
    End Sub

    ''' <summary>
    ''' Recalculates only the speed and position grids of the current behavior; the other pair is
    ''' left as is.
    ''' </summary>
    Public Sub Recalc()
        Select Case FBehavior
            Case CarryValue.TBehavior.tbStraight
                FStraightSpeedGrid.Recalc()
                FStraightPositionGrid.Recalc()
            Case CarryValue.TBehavior.tbRolling
                FRollingSpeedGrid.Recalc()
                FRollingPositionGrid.Recalc()
        End Select

    End Sub

    Private Sub ComboBoxSigmoidalCurve_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) _
                                                                    Handles ComboBoxSigmoidalCurve.SelectedIndexChanged
        Me.ComboBoxSigmoidalCurveChange(sender)
    End Sub

    ''' <summary>
    ''' Makes the selected curve the one TorqueValue uses. A non-editable curve locks the box and
    ''' shows its own modulus, or 1 when that does not parse. EditModulusChange then writes the box
    ''' value back to the curve.
    ''' </summary>
    Public Sub ComboBoxSigmoidalCurveChange(ByVal Sender As Object)
        '
        Dim DictEntry As DictionaryEntry
        Dim SigmoidalCurve As SigmoidalCurve.TSigmoidalCurve
        '
        DictEntry = CType(ComboBoxSigmoidalCurve.SelectedItem, DictionaryEntry)
        SigmoidalCurve = CType(DictEntry.Key, SigmoidalCurve.TSigmoidalCurve)
        TorqueValue.SetUseSigmoidalCurve(SigmoidalCurve)
        If SigmoidalCurve.Editable Then
            EditModulus.Enabled = True
        Else
            EditModulus.Enabled = False
            EditModulus.Text = Utility.TFormater.Output.Format(Utility.TFormater.Output.StrToFloatDef(SigmoidalCurve.Modulus, 1))
        End If
        Me.EditModulusChange(Sender)
        ' Skipped during bulk loads; the caller redraws once at the end.
        If Not FGridUpdatingFlag Then
            UnitChartDraw.DrawSpeedGrid(ChartSpeed)
        End If
    End Sub

    ''' <summary>
    ''' Plots the current grid. The titles use header columns 0 and 3 with the display unit of each,
    ''' so header "X" and unit "u" give "X[u]". The real and display measure IDs of the X column are
    ''' passed to the chart code.
    ''' </summary>
    Public Sub ShowDrivePatternGraph()

        Dim Grid As InputPatternGrid.TInputPatternGrid
        Dim GridData As InputPatternGridData.TInputPatternGridData
        Dim PointList As New UnitChartDraw.TChartPointList(0)
        Dim Title As String
        PointList.Count = 0
        ' Also checked before GetCurrentGrid, which is then used without a Nothing check.
        If FGridUpdatingFlag Then Exit Sub
        Grid = Me.GetCurrentGrid
        GridData = Grid.GridData
        Title = String.Format("{0}[{1}]", Grid.HeaderList(0), GridData.GetDisplayMeasure(0).Caption)
        Dim Moji As String = String.Format("{0}[{1}]", Grid.HeaderList(3), GridData.GetDisplayMeasure(3).Caption)
        UnitChartDraw.SetXTitle(Title)
        UnitChartDraw.SetYTitle(Moji)
        UnitChartDraw.SetXMeasureID(GridData.GetRealMeasure(0).ID, _
                                    GridData.GetDisplayMeasure(0).ID)
        PointList = GridData.GetChartPointList
        UnitChartDraw.SetPointList(PointList)
        UnitChartDraw.DrawSpeedGrid(ChartSpeed)

    End Sub

    Public Sub FrameResize(ByVal Sender As Object)
        Dim ExGrid As InputPatternGrid.TInputPatternGrid
        ExGrid = Me.GetCurrentGrid
        If ExGrid IsNot Nothing Then
            ExGrid.ResizeCell()
        End If
    End Sub

    ''' <summary>
    ''' Double.Parse uses the current culture; any text it cannot parse is turned into the modulus
    ''' error exception for the caller to handle.
    ''' </summary>
    Public Sub CheckModulus()
        Try
            Double.Parse(EditModulus.Text)
        Catch ex As Exception
            Throw New UnitErrorMessage.TErrorMessageException(UnitErrorMessage.ILLEGAL_SIGNOIDAL_CURVE_MODULES)
        End Try
    End Sub

    Private Sub EditModulus_TextChanged(ByVal sender As Object, ByVal e As EventArgs) _
                                                                            Handles EditModulus.TextChanged
        Dim TextBox As TextBox = CType(sender, TextBox)
        ' Only numeric text is passed on, so partial input such as a lone minus sign leaves the
        ' curve's last modulus in place.
        If IsNumeric(TextBox.Text) Then
            Me.EditModulusChange(sender)
        End If
    End Sub

    ''' <summary>
    ''' Writes the modulus text to the selected curve, storing 1 when the text does not parse, and
    ''' then tells FormMain that the judgement data changed.
    ''' </summary>
    Public Sub EditModulusChange(ByVal Sender As Object)
        Dim DictEntry As DictionaryEntry
        Dim SigmoidalCurve As SigmoidalCurve.TSigmoidalCurve
        DictEntry = CType(ComboBoxSigmoidalCurve.SelectedItem, DictionaryEntry)
        ComboBoxSigmoidalCurve.DisplayMember = "Value"
        ComboBoxSigmoidalCurve.ValueMember = "Key"
        SigmoidalCurve = CType(DictEntry.Key, SigmoidalCurve.TSigmoidalCurve)
        SigmoidalCurve.Modulus = CStr(Utility.TFormater.Output.StrToFloatDef(EditModulus.Text, 1))
        FormMain.ChangeAdjudicationData()
    End Sub

    Public Sub SetMotorEnabled()
        Me.ChangeEnabled(True)
    End Sub

    Public Sub SetMotorDisabled()
        Me.ChangeEnabled(False)
    End Sub

    ''' <summary>
    ''' Disabling also removes the grid menus, so copy, cut, paste, insert and delete cannot be
    ''' reached while the controls are locked.
    ''' </summary>
    Public Sub ChangeEnabled(ByVal Enabled As Boolean)
        '
        ComboBoxPattern.Enabled = Enabled
        ComboBoxSigmoidalCurve.Enabled = Enabled
        EditModulus.Enabled = Enabled
        BtnAllClear.Enabled = Enabled

        FStraightSpeedGrid.Enabled = Enabled
        FRollingSpeedGrid.Enabled = Enabled
        FRollingPositionGrid.Enabled = Enabled
        FStraightPositionGrid.Enabled = Enabled
        '
        If Enabled Then
            FStraightSpeedGrid.PopupMenu = PopupMenuGrid
            FRollingSpeedGrid.ContextMenuStrip = PopupMenuGrid
            FRollingPositionGrid.ContextMenuStrip = PopupMenuGrid
            FStraightPositionGrid.ContextMenuStrip = PopupMenuGrid
        Else
            FStraightSpeedGrid.PopupMenu = Nothing
            FRollingSpeedGrid.ContextMenuStrip = Nothing
            FRollingPositionGrid.ContextMenuStrip = Nothing
            FStraightPositionGrid.ContextMenuStrip = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Returns an empty string until Initialize has created Query. Otherwise it needs an s_message
    ''' row for the Title control, and the result is a header line "-- caption(pattern name) --"
    ''' followed by the current grid's own text, joined with CRLF.
    ''' </summary>
    Public Function GetDrivePatternText() As String
        '
        GetDrivePatternText = ""
        If Query Is Nothing Then Exit Function
        '
        Dim caption As String
        'Language Setting
        Query.DatasetClear()
        Query.SQLClear()
        Query.SQL = "select msg_value from s_message where msg_class=? and msg_control=?"
        Query.SetAdapter()
        Query.SetParam.SelectCommand.Parameters.Add("msg_class", OleDb.OleDbType.VarChar).Value = "frame_input_pattern"
        Query.SetParam.SelectCommand.Parameters.Add("msg_control", OleDb.OleDbType.VarChar).Value = "Title"
        Query.Open()
        caption = CStr(Query.DataTable.Rows(0).Item(0))
        Query.DatasetClear()
        '
        Dim TextList As New List(Of String)
        Try
            TextList.Add(String.Format("-- {0}({1}) --", caption, ComboBoxPattern.Text))
            TextList.Add(Me.GetCurrentGrid.GetDrivePatternText())
            Return String.Join(vbCrLf, TextList)
        Finally
        End Try

    End Function

    ''' <summary>
    ''' No update flag or redraw is needed here because copying does not change grid data.
    ''' </summary>
    Private Sub Copy1ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) _
                                                                    Handles Copy1ToolStripMenuItem.Click
        Me.Cursor = Cursors.WaitCursor
        Me.GetCurrentGrid.CopyRow()
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' The grid is disabled and redraws are held off while pasting, then the chart is drawn once
    ''' and GridClick moves the highlight to the current row.
    ''' </summary>
    Private Sub Paste1ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) _
                                                            Handles ActionGridPasteRow.Click
        '
        Me.Cursor = Cursors.WaitCursor
        Dim ExGrid As InputPatternGrid.TInputPatternGrid = Me.GetCurrentGrid
        Try
            ExGrid.Enabled = False
            FGridUpdatingFlag = True
            ExGrid.PasteRow()
            ExGrid.Refresh()
            ExGrid.Enabled = True
        Finally
            FGridUpdatingFlag = False
        End Try

        ShowDrivePatternGraph()
        ExGrid.GridClick()
        Me.Cursor = Cursors.Default
        '
    End Sub

    ''' <summary>
    ''' Same sequence as paste; here the grid is re-enabled in Finally, so it is usable again even
    ''' if the cut throws.
    ''' </summary>
    Private Sub Cut1ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) _
                                                            Handles Cut1ToolStripMenuItem.Click
        Dim ExternalForceGridData As InputPatternGrid.TInputPatternGrid = Me.GetCurrentGrid
        Me.Cursor = Cursors.WaitCursor
        Try
            ExternalForceGridData.Enabled = False
            FGridUpdatingFlag = True
            ExternalForceGridData.CutRow()
            ExternalForceGridData.Refresh()
        Finally
            FGridUpdatingFlag = False
            ExternalForceGridData.Enabled = True
        End Try

        ShowDrivePatternGraph()
        ExternalForceGridData.GridClick()
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Holds off redraws while inserting, then redraws the chart once and refreshes the highlight.
    ''' </summary>
    Private Sub Insert1ToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As EventArgs) _
                                                            Handles Insert1ToolStripMenuItem1.Click

        Me.Cursor = Cursors.WaitCursor
        Dim ExGrid As InputPatternGrid.TInputPatternGrid = Me.GetCurrentGrid
        Try
            FGridUpdatingFlag = True
            ExGrid.InsertRow()
            ExGrid.Refresh()
        Finally
            FGridUpdatingFlag = False
        End Try

        ShowDrivePatternGraph()
        ExGrid.GridClick()
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Holds off redraws while deleting, then redraws the chart once and refreshes the highlight.
    ''' </summary>
    Private Sub Delete1ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) _
                                                            Handles Delete1ToolStripMenuItem.Click
        Dim ExGrid As InputPatternGrid.TInputPatternGrid = Me.GetCurrentGrid
        Try
            FGridUpdatingFlag = True
            ExGrid.DeleteSelectedRow()
            ExGrid.Refresh()
        Finally
            FGridUpdatingFlag = False
        End Try
        Me.ShowDrivePatternGraph()
        ExGrid.GridClick()
    End Sub

    ''' <summary>
    ''' Enables Paste only when the current grid holds copied row data, so an empty copy buffer
    ''' cannot be pasted.
    ''' </summary>
    Public Sub PopupMenuGridPopup()
        '
        Dim Grid As InputPatternGrid.TInputPatternGrid = Me.GetCurrentGrid
        '
        If Grid.HasCopyRowData Then
            Me.ActionGridPasteRow.Enabled = True
        Else
            Me.ActionGridPasteRow.Enabled = False
        End If
    End Sub

End Class
