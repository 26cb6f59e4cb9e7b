' Drives the motor-selection panel. Choosing a function fills the series list, and choosing a
' series rebuilds the search combo boxes, shows the series image and feature text, and runs the
' motor search into FMotorList. Adjudication re-checks every motor in FMotorList and hands the
' visible ones to the grid; SaveStatus writes the selection, search conditions and adjudicated
' motors to XML. FCurrentSeriesID is shared state: a series click for the current ID does nothing,
' so callers that need a reload set it to 0 first. Option Compare Text makes every = and <> string
' test here case-insensitive.
Option Compare Text
Imports System.Xml
Partial Public Class TFrameChoiceMotor
    Inherits System.Windows.Forms.UserControl

#Region "PRIVATE MEMBER"

#End Region

#Region "EVENT HANDLER"
    ''' <summary>
    ''' Reads the selected function, fills the series list with that function's series, selects the
    ''' first one, then runs the series click and the encoder change in that order. The power-cable
    ''' combo is enabled from the first entry of FMotorList, so it reflects whatever search the
    ''' series click left behind.
    ''' </summary>
    Public Sub ListBoxMotorFunctionClick(ByVal Sender As Object)
        Dim MotorFunctionDE As DictionaryEntry = New DictionaryEntry
        Dim MotorFunction As TMotorFunction

        Dim MotorSeriesListDE As DictionaryEntry = New DictionaryEntry
        Dim MotorSeriesList As List(Of TMotorSeries)
        Dim MotorSeries As TMotorSeries

        Dim MotorSeriesName As String
        Dim Index As Integer

        ' Load the motor series
        MotorFunctionDE = CType(ListBoxMotorFunction.SelectedItem, DictionaryEntry)
        ' Each item is a DictionaryEntry whose Key is the series object and whose Value is its
        ' name, so the list shows names while handlers cast the Key back.
        ListBoxMotorSeries.DisplayMember = "Value"
        ListBoxMotorSeries.ValueMember = "Key"

        MotorFunction = CType(MotorFunctionDE.Key, TMotorFunction)
        MotorSeriesList = MotorFunction.MotorSeriesList
        FCurrentFunctionID = MotorFunction.ID
        ' Show the series
        ListBoxMotorSeries.BeginUpdate()
        Try
            ListBoxMotorSeries.Items.Clear()
            For Index = 0 To MotorSeriesList.Count - 1
                MotorSeries = MotorSeriesList.Item(Index)
                ListBoxMotorSeries.Items.Add(New DictionaryEntry(MotorSeries, MotorSeries.MotorSeriesName))
            Next
        Finally
            ListBoxMotorSeries.EndUpdate()
        End Try

        MemoFunctionFeatue.Text = MotorFunction.Feature
        ' With no series the selection stays at -1. The series click below still runs and takes
        ' its empty-list branch, which clears the panel.
        If ListBoxMotorSeries.Items.Count <> 0 Then ListBoxMotorSeries.SelectedIndex = 0
        ListBoxMotorSeriesClick(Sender)
        ComboBoxEncoderChange(Sender)

        Dim encoderDE As DictionaryEntry = New DictionaryEntry
        encoderDE = CType(ListBoxMotorFunction.SelectedItem, DictionaryEntry)
        ' Enabled only when a search produced motors and the first one has an Amplifier2 value
        ' other than "-"; an empty or missing list disables it.
        If (FMotorList IsNot Nothing AndAlso FMotorList.Count <> 0 AndAlso FMotorList(0).Amplifier2 <> "-") Then
            ComboBoxWithPowerCable.Enabled = True
        Else
            ComboBoxWithPowerCable.Enabled = False
        End If

    End Sub
    ''' <summary>
    ''' Mirrors the tail of a function click so the encoder-dependent fields follow the newly
    ''' clicked series.
    ''' </summary>
    Private Sub ListBoxMotorSeries_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBoxMotorSeries.Click
        ListBoxMotorSeriesClick(sender)
        ComboBoxEncoderChange(sender)   ' as after a function click: the new series' encoder and position range
    End Sub

    ''' <summary>
    ''' Loads a series into the panel unless it is already the current one. Search conditions are
    ''' cleared only when moving from one series to another; after FCurrentSeriesID has been reset
    ''' to 0 they are kept.
    ''' </summary>
    Public Sub ListBoxMotorSeriesClick(ByVal Sender As Object)
        Dim KeyValuePair As DictionaryEntry
        Dim FImageFileName As String
        Dim Index As Integer
        Dim MotorSeries As TMotorSeries
        Dim CursorWas As System.Windows.Forms.Cursor
        Dim MotorSeriesID As Integer

        ' An empty series list resets all dependent state. FCurrentSeriesID goes to 0 so the next
        ' real selection is treated as new, and every search combo is emptied and disabled.
        If ListBoxMotorSeries.Items.Count = 0 Then
            ClearSearchWhere()
            FCurrentSeriesID = 0
            MemoFeature.Text = ""
            ImageMotor.Hide()
            Utility.TUtility.ClearList(FMotorList)
            FMotorGrid.ClearMotor()
            For Index = LBound(FMotorSearchArray) To FMotorSearchArray.Count - 1
                FMotorSearchArray(Index).ListName.Clear()
                FMotorSearchArray(Index).ComboName.Items.Clear()
                FMotorSearchArray(Index).ComboName.Enabled = False
            Next
            Exit Sub
        End If
        KeyValuePair = CType(ListBoxMotorSeries.SelectedItem, DictionaryEntry)
        MotorSeries = CType(KeyValuePair.Key, TMotorSeries)
        MotorSeriesID = MotorSeries.MotorSeriesID

        ' A repeat click on the loaded series returns before any reload or search.
        If MotorSeriesID = FCurrentSeriesID Then Exit Sub

        ' Coming from 0 (first load or a forced reload, as SetLastFactorBehavior does) keeps the
        ' where flags; switching series zeroes them through ClearSearchWhere.
        If FCurrentSeriesID = 0 Then
            FCurrentSeriesID = MotorSeriesID
        Else
            FCurrentSeriesID = MotorSeriesID
            ClearSearchWhere()
        End If

        ImageMotor.Visible = True
        ' SleepListBoxMotor returns the cursor to restore; WakeUpListBoxMotor gets it back in the
        ' Finally below.
        CursorWas = SleepListBoxMotor()
        Try
            ' The flag is raised only while the combos are rebuilt and is lowered in Finally even
            ' if the rebuild throws.
            FUpdateSearchComboBox = True
            Try
                UpdateSearchComboBox(MotorSeriesID)
            Finally
                FUpdateSearchComboBox = False
            End Try

            ' If the file does not exist, the previous image stays on screen.
            FImageFileName = Utility.TUserLanguage.ImageDir() & MotorSeries.MotorImage
            If IO.File.Exists(FImageFileName) Then
                Dim OldImage As System.Drawing.Image = ImageMotor.Image
                ' Image.FromFile keeps the file locked until disposed, so the pixels are copied
                ' into a new Bitmap and the file image is released by Using. The replaced image is
                ' disposed only after the new one is assigned.
                Using ImageFile As System.Drawing.Image = System.Drawing.Image.FromFile(FImageFileName)
                    ImageMotor.Image = New System.Drawing.Bitmap(ImageFile)
                End Using
                If OldImage IsNot Nothing Then OldImage.Dispose()
            End If

            MemoFeature.Text = MotorSeries.MotorFeature
            ' The old results are dropped before SearchMotor fills FMotorList and the grid again.
            Utility.TUtility.ClearList(FMotorList)
            FMotorGrid.ClearMotor()
            SearchMotor()

            If MotorSeriesID > 900000 Then SearchMotorTest()

        Finally
            FMotorGrid.Refresh()
            WakeUpListBoxMotor(CursorWas)
        End Try

    End Sub

    ''' <summary>
    ''' Recalculates the input pattern, then runs AdjudicateMotor on every motor in FMotorList with
    ''' a progress window whose maximum is the motor count. Motors that pass FDisplayCondition go
    ''' into a new list for the grid. With zero motors the loop is skipped and the grid gets an
    ''' empty list.
    ''' </summary>
    Public Sub BtnAdjudicationClick(ByVal Sender As Object)
        Dim FormWaitForProcess As TUnitFormWaitForProcess.TFormWaitForProcess
        Dim CurrentListBoxMotor As TMotor
        Dim CursorWas As Cursor
        Dim Index, Cnt As Integer
        Dim MotorList As TMotorList

        CursorWas = SleepListBoxMotor()
        MotorList = New TMotorList()
        FormWaitForProcess = New TUnitFormWaitForProcess.TFormWaitForProcess

        Try
            Cnt = FMotorList.Count

            FormWaitForProcess.ProgressBar1.Maximum = Cnt
            FormWaitForProcess.ProgressBar1.Value = 0
            FormWaitForProcess.Show()
            ' The whole control is disabled for the run; the Finally block re-enables it and
            ' closes the progress window on every exit path.
            Enabled = False

            ' Falls back to the main form's pattern frame when none was set through
            ' SetFrameInputPattern.
            If FFrameInputPattern Is Nothing Then FFrameInputPattern = FormMain.UnitFrameInputPattern
            ' Carry values are refreshed and recalculated before the loop so each motor is judged
            ' against the current input.
            FFrameInputPattern.UpdateCarryValue()
            FFrameInputPattern.Recalc()


            For Index = 0 To Cnt - 1
                CurrentListBoxMotor = FMotorList.Item(Index)
                ' A failed adjudication leaves through Exit Sub: the Finally block still runs, but
                ' the grid keeps its previous contents.
                If Not AdjudicateMotor(CurrentListBoxMotor) Then
                    Exit Sub
                End If
                If FDisplayCondition.IsVisible(CurrentListBoxMotor) Then MotorList.Add(CurrentListBoxMotor)
                FormWaitForProcess.ProgressBar1.Value += 1
            Next

            FMotorGrid.SetMotorList(MotorList)
            FMotorGrid.Refresh()
        Finally
            Enabled = True
            If Not FormWaitForProcess Is Nothing Then FormWaitForProcess.Close()
            If Not MotorList Is Nothing Then MotorList.Clear()
            WakeUpListBoxMotor(CursorWas)
        End Try

    End Sub

#End Region

#Region "METHOD"
    ''' <summary>
    ''' Zeroes every where flag of every search entry. CurrentSelectID values are left as they are.
    ''' </summary>
    Public Sub ClearSearchWhere()
        Dim ComboIndex As Integer
        Dim SearchIndex As Integer

        For ComboIndex = 0 To FMotorSearchArray.Count - 1
            For SearchIndex = 0 To FMotorSearchArray(ComboIndex).SqlSearchSqlWhere.Count - 1
                FMotorSearchArray(ComboIndex).SqlSearchSqlWhere(SearchIndex) = 0
            Next
        Next
    End Sub

    ''' <summary>
    ''' Shows the position range for the selected encoder. The key comes from ListName at the
    ''' combo's selected index and indexes the master list directly.
    ''' </summary>
    Public Sub LoadPositionRange()
        Dim ID As Integer
        Dim ComboID As Integer
        Dim ComboBoxItem As Integer
        Dim MasterOrderKey As Integer

        ' The database is read only while the list holds exactly one entry. After LoadMaster it
        ' also holds a blank and one string per row, so later calls skip the query.
        If FPositionRangeMaster.Count = 1 Then LoadMaster(FPositionRangeMaster, "mse_range", "m_search_encoder", "mse_cd")

        ComboID = FMotorSearchHash.Encoder
        If Not InComboBoxRange(ComboID) Then Exit Sub

        MasterOrderKey = CInt(FMotorSearchArray(ComboID).ListName.Item(FMotorSearchArray(ComboID).ComboName.SelectedIndex))
        If MasterOrderKey > FPositionRangeMaster.Count Then Exit Sub

        EditPositionRange.Text = FPositionRangeMaster(MasterOrderKey)
        EditPositionRange.Enabled = True

        Dim ProductType As Integer
        ' ProductType is 1 only when the main form's product type is 2 and a motor list exists. In
        ' that case a first motor whose FunctionValue contains "GV" or "KV" shows "-" and disables
        ' the field. IndexOf is a .NET call, so this match stays case-sensitive despite Option
        ' Compare Text.
        If FormMain.intProductType = 2 AndAlso FMotorList IsNot Nothing Then
            ProductType = 1
        Else
            ProductType = 0
        End If

        If CBool(ProductType) AndAlso (FMotorList.Count <> 0) Then
            If FMotorList(0).FunctionValue.IndexOf("GV") <> -1 Or FMotorList(0).FunctionValue.IndexOf("KV") <> -1 Then
                EditPositionRange.Text = "-"
                EditPositionRange.Enabled = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' Writes the supply voltage for the selected supply option into EditInputSupply, using the
    ''' same lazy master load and key lookup as the position range.
    ''' </summary>
    Public Sub LoadSupplyVoltage()
        Dim ID As Integer
        Dim ComboID As Integer
        Dim ComboBoxItem As Integer
        Dim MasterOrderKey As Integer

        If FSupplyVoltageMaster.Count = 1 Then LoadMaster(FSupplyVoltageMaster, "mss_n_supply", "m_search_supply", "mss_cd")

        ComboID = FMotorSearchHash.Supply
        If Not InComboBoxRange(ComboID) Then Exit Sub

        MasterOrderKey = CInt(FMotorSearchArray(ComboID).ListName.Item(FMotorSearchArray(ComboID).ComboName.SelectedIndex))
        If MasterOrderKey > FSupplyVoltageMaster.Count Then Exit Sub
        ' When the looked-up value equals the last one applied (case-insensitively under Option
        ' Compare Text), the field is not rewritten, so a value typed into it survives.
        If FSupplyVoltage = FSupplyVoltageMaster(MasterOrderKey) Then Exit Sub

        EditInputSupply.Text = FSupplyVoltageMaster(MasterOrderKey)
        FSupplyVoltage = FSupplyVoltageMaster(MasterOrderKey)

    End Sub

    ''' <summary>
    ''' Resolves the encoder resolution from the same encoder combo key. The load check and the
    ''' bound check use FPositionRangeMaster, while the value is read from FEncoderResolutionMaster.
    ''' </summary>
    Public Sub LoadEncoderResolution()
        Dim ID As Integer
        Dim ComboID As Integer
        Dim ComboBoxItem As Integer
        Dim MasterOrderKey As Integer

        If FPositionRangeMaster.Count = 1 Then LoadMaster(FPositionRangeMaster, "mse_range", "m_search_encoder", "mse_cd")

        ComboID = FMotorSearchHash.Encoder
        If Not InComboBoxRange(ComboID) Then Exit Sub

        MasterOrderKey = CInt(FMotorSearchArray(ComboID).ListName.Item(FMotorSearchArray(ComboID).ComboName.SelectedIndex))

        If MasterOrderKey > FPositionRangeMaster.Count Then Exit Sub
        FEncoderResolution = FEncoderResolutionMaster(MasterOrderKey)

    End Sub

    ''' <summary>
    ''' Appends the first column of every row of the query, in ORDER BY order, after a leading
    ''' blank. For example, rows A, B, C produce "", A, B, C, so the nth row sits at index n,
    ''' matching 1-based keys. The SQL text is built by concatenating the three arguments, and the
    ''' query uses the main form's shared connection.
    ''' </summary>
    Public Sub LoadMaster(ByVal Master As List(Of String), ByVal sSelect As String, ByVal From As String, ByVal Orderby As String)
        Dim ADOConnection As New OleDb.OleDbConnection
        Dim ADOQuery As TADOQuery
        Dim DataRow As DataRow

        Master.Add("") ' offset 1

        ADOConnection = FormMain.ADOConnection
        ADOQuery = New TADOQuery(ADOConnection)
        ADOQuery.DatasetClear()
        ADOQuery.SQLClear()
        ADOQuery.SQL = "SELECT " & sSelect & " FROM " & From & " ORDER BY " & Orderby
        ADOQuery.SetAdapter()
        ADOQuery.Open()
        For Each DataRow In ADOQuery.DataTable.Rows
            Master.Add(CType(DataRow(0), String))
        Next
        ADOQuery.DatasetClear()
        ADOQuery.SQLClear()
    End Sub

    ''' <summary>
    ''' Stores the motor and highlights it in the grid.
    ''' </summary>
    Public Sub SetMotor(ByVal Motor As TMotor)
        FMotor = Motor
        FMotorGrid.SelectMotor(Motor)
    End Sub

    ''' <summary>
    ''' Picks the brake search ID for the vertical or non-vertical case. If it changed, it sets the
    ''' ID and forces a full series reload: zeroing FCurrentSeriesID gets past the same-ID early
    ''' exit and keeps the where flags.
    ''' </summary>
    Public Sub SetLastFactorBehavior(ByVal LastFactorBehavior As Boolean)
        Dim BrakeID As Integer

        If LastFactorBehavior Then
            BrakeID = FVerticalityBrakeID
        Else
            BrakeID = FNotVerticalityBrakeID
        End If

        If FMotorSearchArray(FMotorSearchHash.Brake).CurrentSelectID = BrakeID Then Exit Sub

        FMotorSearchArray(FMotorSearchHash.Brake).CurrentSelectID = BrakeID

        FCurrentSeriesID = 0

        ListBoxMotorSeriesClick(Nothing)

    End Sub

    ''' <summary>
    ''' Only the straight and rolling cases change the label; any other behavior leaves its text as
    ''' it is.
    ''' </summary>
    Public Sub SetLastFactorBehavior(ByVal Behavior As CarryValue.TBehavior)
        If Behavior = CarryValue.TBehavior.tbStraight Then
            LabelStoppingAccuracymm.Text = FLabelStoppingAccuracyMeasureStraight
        ElseIf Behavior = CarryValue.TBehavior.tbRolling Then
            LabelStoppingAccuracymm.Text = FLabelStoppingAccuracyMeasureRolling
        End If
    End Sub

    ''' <summary>
    ''' Unlocks the selection controls and disables the commit button; SetMotorDisabled does the
    ''' reverse.
    ''' </summary>
    Public Sub SetMotorEnabled()
        ChangeEnabled(True)
        ButtonMotorCommit.Enabled = False
    End Sub

    Public Sub SetMotorDisabled()
        ChangeEnabled(False)
        ButtonMotorCommit.Enabled = True
    End Sub

    Private Sub ChangeEnabled(ByVal Enabled As Boolean)
        ListBoxMotorFunction.Enabled = Enabled
        ListBoxMotorSeries.Enabled = Enabled
        MemoFeature.Enabled = Enabled
        ComboBoxPhase.Enabled = Enabled
        ComboBoxSupply.Enabled = Enabled
        ComboBoxBrake.Enabled = Enabled
        ' The oil-seal and shaft combos are touched only when they have items, so an empty combo
        ' keeps its current state.
        If ComboBoxOilSeal.Items.Count <> 0 Then ComboBoxOilSeal.Enabled = Enabled
        If ComboBoxMotorShaft.Items.Count <> 0 Then ComboBoxMotorShaft.Enabled = Enabled
        ComboBoxEncoder.Enabled = Enabled
        ComboBoxGear.Enabled = Enabled
        ComboBoxGearType.Enabled = Enabled
        ComboBoxGearRate.Enabled = Enabled
        ComboBoxGearShaft.Enabled = Enabled
        ComboBoxWithPowerCable.Enabled = Enabled
        EditInputSupply.Enabled = Enabled
        EditPositionRange.Enabled = Enabled
        BtnAdjudicationAll.Enabled = Enabled
        BtnAdjudication60.Enabled = Enabled
        BtnAdjudication80.Enabled = Enabled
        BtnAdjudication100.Enabled = Enabled
        BtnAdjudicationCustom.Enabled = Enabled
        BtnAdjudication.Enabled = Enabled
        MemoFunctionFeatue.Enabled = Enabled

        ' Re-enabling editing clears the grid's highlighted motor.
        If Enabled Then FMotorGrid.SelectMotor(Nothing)
    End Sub

    Public Sub SetFrameInputPattern(ByVal FrameInputPattern As FrameInputPattern)
        FFrameInputPattern = FrameInputPattern
    End Sub

    Public Sub SetFrameSelectOptionSeries(ByVal FrameSelectOptionSeries As FrameSelectOptionSeries)
        FFrameSelectOptionSeries = FrameSelectOptionSeries
    End Sub


    ''' <summary>
    ''' Doc must be supplied, since every node is created from it, and both list boxes need a
    ''' selection, since the function ID and series ID are read without a check.
    ''' </summary>
    Public Sub SaveStatus(ByVal Node As XmlNode, Optional ByVal Doc As XmlDocument = Nothing)
        Dim SearchConditionChildNode As XmlNode = Nothing
        Dim FunctionDE As DictionaryEntry = CType(ListBoxMotorFunction.SelectedItem, DictionaryEntry)
        Dim MotorFunction As TMotorFunction = TryCast(FunctionDE.Key, TMotorFunction)
        Dim SeriesDE As DictionaryEntry = CType(ListBoxMotorSeries.SelectedItem, DictionaryEntry)
        Dim MotorSeries As TMotorSeries = TryCast(SeriesDE.Key, TMotorSeries)

        Dim NewEle As XmlElement
        Dim NewXmlText As XmlText
        Dim Condition As Integer
        Dim ConditionArray As Integer
        Dim CEle As XmlElement
        Dim CnTarget As XmlNode
        Dim ie As Integer
        Dim cime As TMotor
        Dim cEle1 As XmlElement
        Dim cEleNode As XmlNode
        Dim cEle2 As XmlElement

        NewEle = Doc.CreateElement(XML_CONST.XML_MOTOR_FUNCTION)
        CnTarget = Node.AppendChild(NewEle)
        NewXmlText = Doc.CreateTextNode(MotorFunction.ID)
        CnTarget.AppendChild(NewXmlText)

        NewEle = Doc.CreateElement(XML_CONST.XML_MOTOR_SERIES)
        CnTarget = Node.AppendChild(NewEle)
        NewXmlText = Doc.CreateTextNode(MotorSeries.MotorSeriesID)
        CnTarget.AppendChild(NewXmlText)

        NewEle = Doc.CreateElement(XML_CONST.XML_MOTOR_INPUTSUPPLY)
        CnTarget = Node.AppendChild(NewEle)
        NewXmlText = Doc.CreateTextNode(EditInputSupply.Text)
        CnTarget.AppendChild(NewXmlText)

        ' WithPowerCable is written only while the combo is enabled, so a reader must treat it as
        ' optional.
        If ComboBoxWithPowerCable.Enabled Then
            NewEle = Doc.CreateElement("WithPowerCable")
            CnTarget = Node.AppendChild(NewEle)
            NewXmlText = Doc.CreateTextNode(ComboBoxWithPowerCable.SelectedIndex)
            CnTarget.AppendChild(NewXmlText)
        End If

        NewEle = Doc.CreateElement(XML_CONST.XML_MOTOR_POSITIONRANGE)
        CnTarget = Node.AppendChild(NewEle)
        NewXmlText = Doc.CreateTextNode(EditPositionRange.Text)
        CnTarget.AppendChild(NewXmlText)

        ' The element is always written; its text stays empty if no level button is checked.
        CEle = Doc.CreateElement("AdjudicationLevel")
        CnTarget = Node.AppendChild(CEle)
        If BtnAdjudicationAll.Checked Then
            NewXmlText = Doc.CreateTextNode("All")
            CnTarget.AppendChild(NewXmlText)
        ElseIf BtnAdjudication60.Checked Then
            NewXmlText = Doc.CreateTextNode("60")
            CnTarget.AppendChild(NewXmlText)
        ElseIf BtnAdjudication80.Checked Then
            NewXmlText = Doc.CreateTextNode("80")
            CnTarget.AppendChild(NewXmlText)
        ElseIf BtnAdjudication100.Checked Then
            NewXmlText = Doc.CreateTextNode("100")
            CnTarget.AppendChild(NewXmlText)
        ElseIf BtnAdjudicationCustom.Checked Then
            NewXmlText = Doc.CreateTextNode("Custom")
            CnTarget.AppendChild(NewXmlText)
        End If

        ' All custom thresholds are saved whichever level is selected.
        CEle = Doc.CreateElement("AdjudicationLevelCustom")
        CnTarget = Node.AppendChild(CEle)
        Dim cele33 As XmlElement
        cele33 = Doc.CreateElement("MaxTorque")
        CnTarget = CEle.AppendChild(cele33)
        NewXmlText = Doc.CreateTextNode(FCustomDisplayCondition.MaxTorque)
        cele33.AppendChild(NewXmlText)

        Dim cele34 As XmlElement
        cele34 = Doc.CreateElement("EffectiveTorque")
        CnTarget = CEle.AppendChild(cele34)
        NewXmlText = Doc.CreateTextNode(FCustomDisplayCondition.EffectiveTorque)
        cele34.AppendChild(NewXmlText)

        Dim cele35 As XmlElement
        cele35 = Doc.CreateElement("MinFrequency")
        CnTarget = CEle.AppendChild(cele35)
        NewXmlText = Doc.CreateTextNode(FCustomDisplayCondition.MinFrequency)
        cele35.AppendChild(NewXmlText)

        Dim cele36 As XmlElement
        cele36 = Doc.CreateElement("MaxFrequency")
        CnTarget = CEle.AppendChild(cele36)
        NewXmlText = Doc.CreateTextNode(FCustomDisplayCondition.MaxFrequency)
        cele36.AppendChild(NewXmlText)

        Dim cele40 As XmlElement
        cele40 = Doc.CreateElement("RunningTorque")
        CnTarget = CEle.AppendChild(cele40)
        NewXmlText = Doc.CreateTextNode(FCustomDisplayCondition.RunningTorque)
        cele40.AppendChild(NewXmlText)

        Dim cele37 As XmlElement
        cele37 = Doc.CreateElement("Inertia")
        CnTarget = CEle.AppendChild(cele37)
        NewXmlText = Doc.CreateTextNode(FCustomDisplayCondition.Inertia)
        cele37.AppendChild(NewXmlText)

        Dim cele3 As XmlElement
        cele3 = Doc.CreateElement("SearchCondition")
        CnTarget = Node.AppendChild(cele3)
        For Condition = LBound(FMotorSearchArray) To UBound(FMotorSearchArray)
            CnTarget = Doc.CreateElement(FMotorSearchArray(Condition).XMLName)
            cele3.AppendChild(CnTarget)

            ' The Phase entry's CurrentSelectID is refreshed from its combo before saving, so
            ' saving also changes state. The name test is case-insensitive under Option Compare
            ' Text.
            If CnTarget.Name = "Phase" Then
                FMotorSearchArray(Condition).CurrentSelectID = CInt(FMotorSearchArray(Condition).ListName(FMotorSearchArray(Condition).ComboName.SelectedIndex))
            End If

            ' -1 means no selection, and then no CurrentID child is written.
            If FMotorSearchArray(Condition).CurrentSelectID <> -1 Then
                NewEle = Doc.CreateElement("CurrentID")
                SearchConditionChildNode = CnTarget.AppendChild(NewEle)

                NewXmlText = Doc.CreateTextNode(FMotorSearchArray(Condition).CurrentSelectID)
                SearchConditionChildNode.AppendChild(NewXmlText)
            End If

            For ConditionArray = LBound(FMotorSearchArray(Condition).SqlSearchSqlWhere) _
                      To UBound(FMotorSearchArray(Condition).SqlSearchSqlWhere)
                ' Any nonzero flag counts as set. For example, a value of 1 at index 3 is written
                ' as <Where id="3">1</Where>; zeroed flags leave no element.
                If FMotorSearchArray(Condition).SqlSearchSqlWhere(ConditionArray) Then
                    NewEle = Doc.CreateElement("Where")
                    SearchConditionChildNode = CnTarget.AppendChild(NewEle)

                    Dim XmlAttribute As XmlAttribute = Doc.CreateAttribute("id")
                    XmlAttribute.Value = ConditionArray.ToString
                    NewEle.Attributes.Append(XmlAttribute)

                    NewXmlText = Doc.CreateTextNode(FMotorSearchArray(Condition).SqlSearchSqlWhere(ConditionArray))
                    NewEle.AppendChild(NewXmlText)

                End If
            Next
        Next

        ' Only motors marked as adjudicated are saved, each as a Motor element holding its ID as
        ' MsvID plus its MxcID.
        cEle1 = Doc.CreateElement("AdjudicateMotor")
        cEleNode = Node.AppendChild(cEle1)
        For ie = 0 To FMotorList.Count - 1
            cime = FMotorList(ie)
            If cime.Adjudication Then
                Dim rowele As XmlElement = Doc.CreateElement("Motor")
                Dim rowEleParent As XmlNode = cEleNode.AppendChild(rowele)
                cEle2 = Doc.CreateElement("MsvID")
                rowEleParent.AppendChild(cEle2)
                NewXmlText = Doc.CreateTextNode(cime.ID)
                cEle2.AppendChild(NewXmlText)

                Dim ccele5 As XmlElement = Doc.CreateElement("MxcID")
                rowEleParent.AppendChild(ccele5)
                Dim ccnexttext As XmlText = Doc.CreateTextNode(cime.MxcID)
                ccele5.AppendChild(ccnexttext)
            End If
        Next

    End Sub

#End Region

End Class
