' Lets the user find a motor and amplifier pair, either by narrowing eleven search criteria inside
' a chosen function and series, or by typing motor and amplifier models directly. Load_ must run
' first. It keeps the shared TADOQuery, ties each criterion's combo box, XML name and SQL
' fragments into FMotorSearchArray, and loads texts and functions. A change of function, series or
' criterion rebuilds the criterion lists in index order, each choice narrowing the lists after it.
' SearchMotor then fills the results and the amplifier combo. SaveStatus and SetStatus write and
' restore this state as XML.
Option Compare Text
Option Explicit On
Imports System.Xml
Partial Public Class FrameSelectPowerParts
    Inherits System.Windows.Forms.UserControl
    ''' <summary>
    ''' One search criterion. ListName holds the criterion codes as text, row for row with the
    ''' display names in ComboName, so a combo index also indexes ListName. SqlSearchSqlWhere has
    ''' one slot per criterion index (0 to 10 after ClearSearchWhere). Slot j holds the code
    ''' selected in criterion j, and it adds that criterion's SqlWhere1 (and SqlWhere2) condition
    ''' when this record's list is queried. A value of 0 means no filter.
    ''' </summary>
    Public Structure TMotorSearchRecord
        Dim ListName As List(Of String)
        Dim ComboName As ComboBox
        ''' <summary>
        ''' Code the user last chose in this criterion, set by ComboBoxToUpdate; -1 means none.
        ''' After each rebuild, AddSearchComboBoxItem reselects the row whose code equals it, so a
        ''' choice survives as long as the narrowed list still contains it.
        ''' </summary>
        Dim CurrentSelectID As Integer
        ' Xml Option Name
        Dim XMLName As String
        ' Join SQL
        Dim MotorSqlSelect As String
        ''' <summary>
        ''' SqlSelect yields the code and name columns that fill this criterion's own combo.
        ''' MotorSqlSelect lists the columns this criterion adds to the motor search in
        ''' MotorSqlStatementCreate.
        ''' </summary>
        Dim SqlSelect As String
        ''' <summary>
        ''' Join that brings this criterion's master table into both queries. Both callers place a
        ''' closing parenthesis right after it.
        ''' </summary>
        Dim SqlFromJoin As String
        ''' <summary>
        ''' Column-and-operator prefix that a code is appended to, as " msv_mso_cd = " followed by
        ''' 2. SqlWhere2 is set only for the gear criterion and adds a second condition with the
        ''' same code.
        ''' </summary>
        Dim SqlWhere1 As String
        Dim SqlWhere2 As String
        ''' <summary>
        ''' The GROUP BY collapses the duplicate codes produced by the joins, and the ORDER BY fixes
        ''' the row order of the combo.
        ''' </summary>
        Dim SqlOrderBy As String
        ' End
        Dim SqlSearchSqlWhere() As Integer

    End Structure
    ''' <summary>
    ''' Position of each criterion inside FMotorSearchArray, filled in Load_ with 0 to 10. The combo
    ''' handlers pass these to ComboBoxToUpdate, and the gear helpers use Gear.
    ''' </summary>
    Public Structure TMotorSearchHash
        Dim Output As Integer
        Dim Phase As Integer
        Dim Supply As Integer
        Dim Brake As Integer
        Dim Encoder As Integer
        Dim Gear As Integer
        Dim OilSeal As Integer
        Dim MotorShaft As Integer
        Dim GearType As Integer
        Dim GearRate As Integer
        Dim GearShaft As Integer

    End Structure

    ''' <summary>
    ''' Eleven records, indices 0 to 10. Load_ must configure them before anything touches
    ''' ComboName, ListName or the SQL fragments, such as Init, SleepListBoxMotor or SaveStatus.
    ''' </summary>
    Dim FMotorSearchArray(10) As TMotorSearchRecord
    Dim FMotorSearchHash As TMotorSearchHash

    Private cn As System.Data.OleDb.OleDbConnection
    Private Query As TADOQuery
    ''' <summary>
    ''' Backing field of LoadingStatus; ButtonDirectInputClick reads it. It is a separate field from
    ''' FLoadingStatus, which SetStatus raises and SearchMotor checks.
    ''' </summary>
    Private _FLoadingStatus As Boolean
    Private FQuery As TADOQuery
    ''' <summary>
    ''' Motor shown in search mode: first the first search result, then whichever motor the
    ''' amplifier combo selects.
    ''' </summary>
    Private FCurrentSelectMotor As TMotor
    ''' <summary>
    ''' Motor found by CheckError from the typed models; GetData returns it while direct input is
    ''' shown.
    ''' </summary>
    Private FCurrentDirectMotor As TMotor
    Private FMotorSelectList As TMotorList
    Private FMotorDirectList As TMotorList
    ''' <summary>
    ''' TMotorFunction objects in the same order as the ComboBoxMotorFunction items, so the combo's
    ''' SelectedIndex indexes this list. LoadMotorFunction keeps the two aligned.
    ''' </summary>
    Private FMotorFunctionList As List(Of Object) = New List(Of Object)
    ''' <summary>
    ''' Codes of the selected function and series, where 0 (assigned as Nothing) means none.
    ''' ComboBoxMotorSeriesChange compares FCurrentSeriesID with the chosen series and skips the
    ''' rebuild when they are equal.
    ''' </summary>
    Private FCurrentFunctionID As Integer
    Private FCurrentSeriesID As Integer
    Private FClearMessage As String                     ' Clear 
    Private FDIMissingMotor As String                   ' DirectInputMessage:Motor
    Private FDIMissingGearHead As String                ' DirectInputMessage:Gear
    Private FDIMissingAmp As String                     ' DirectInputMessage:Amp
    ''' <summary>
    ''' While True, SearchMotor returns at once. SetStatus raises it so that the rebuilds during a
    ''' restore run no motor search until the saved selections are in place.
    ''' </summary>
    Private FLoadingStatus As Boolean
    Private FMoneySymbol As String                      ' Money Symbol 
    ''' <summary>
    ''' Value of FormMain.intProductType that switches on the with-cable combo, the m_brushless join
    ''' and the second amplifier model column.
    ''' </summary>
    Private Const BRUSHLESS As Integer = 2

    ''' <summary>
    ''' Names from m_search_with_cable for ComboBoxWithPowerCable. Index 1 of that combo means with
    ''' cable in AddSearchComboBoxItem and ChangeComboBoxWithPowerCable.
    ''' </summary>
    Private FWithCableMaster As List(Of String)

    ''' <summary>
    ''' Exposes _FLoadingStatus, not FLoadingStatus, so setting it affects only the focus step in
    ''' ButtonDirectInputClick.
    ''' </summary>
    Property LoadingStatus() As Boolean
        Get
            Return _FLoadingStatus
        End Get
        Set(ByVal Value As Boolean)
            Me._FLoadingStatus = Value
        End Set
    End Property
    Public ReadOnly Property CurrentFunctionID() As Integer
        Get
            Return FCurrentFunctionID
        End Get
    End Property

    ''' <summary>
    ''' Holds one row of t_motor_series: the code, the name, the feature text shown in LabelFeature,
    ''' and the image name.
    ''' </summary>
    Public _
    Class TMotorSeries
        Public _
        MotorSeriesName As String
        Public _
        MotorSeriesID As Integer
        Public _
        MotorFeature As String
        Public _
        MotorImage As String

        Sub New(ByVal ID As Integer, _
                ByVal Name As String, _
                ByVal Feature As String, _
                ByVal Image As String)
            MyBase.New()

            MotorSeriesID = ID
            MotorSeriesName = Name
            MotorFeature = Feature
            MotorImage = Image

        End Sub

    End Class

    ''' <summary>
    ''' One motor function with its series. It inherits FrameSelectPowerParts, so each instance runs
    ''' the full control constructor, designer controls included. ClearFunctionSeries calls Dispose
    ''' on each one.
    ''' </summary>
    Public _
    Class TMotorFunction
        Inherits FrameSelectPowerParts
        Private _
        FName As String

        Private _
        FID As Integer

        Private _
        FFeature As String

        ''' <summary>
        ''' TMotorSeries objects, filled by LoadSeries, in the same order as the ComboBoxMotorSeries
        ''' items while this function is selected.
        ''' </summary>
        Public _
        FMotorSeriesList As List(Of Object)


        Sub New(ByVal ID As Integer, _
                    ByVal Name As String, _
                    ByVal Feature As String)
            ' Runs the FrameSelectPowerParts constructor, which calls InitializeComponent and
            ' creates result lists for this instance too.
            MyBase.New()

            FID = ID
            FName = Name
            FFeature = Feature
            FMotorSeriesList = New List(Of Object)

        End Sub

        ReadOnly Property Name() As String
            Get
                Return FName
            End Get
        End Property

        ReadOnly Property ID() As Integer
            Get
                Return FID
            End Get
        End Property

        ReadOnly Property Feature() As String
            Get
                Return FFeature
            End Get
        End Property

        ''' <summary>
        ''' Replaces FMotorSeriesList with this function's visible series (tms_hide = 0), ordered by
        ''' tms_orderby. It uses the shared query passed in and leaves it cleared.
        ''' </summary>
        Sub LoadSeries(ByVal Query As TADOQuery)
            Dim I As Integer

            Query.DatasetClear()
            Query.SQLClear()
            Query.SQL = "SELECT * FROM t_motor_series WHERE tms_mmf_cd=? AND tms_hide=0 ORDER BY tms_orderby"
            Query.SetAdapter()
            ' Bound to the single ? placeholder; the function code is sent as text.
            Query.SetParam.SelectCommand.Parameters.Add( _
               "@tms_mmf_cd", OleDb.OleDbType.VarChar).Value = FID.ToString

            Query.Open()

            For I = 0 To FMotorSeriesList.Count - 1
                FMotorSeriesList.Item(I) = ""
            Next
            FMotorSeriesList.Clear()

            For I = 0 To Query.DataTable.Rows.Count - 1

                ' Row values arrive as Object and are converted on the call, so a NULL in any of
                ' the four columns fails that conversion.
                FMotorSeriesList.Add(New TMotorSeries( _
                    Query.DataTable.Rows.Item(I)("tms_cd"), _
                    Query.DataTable.Rows.Item(I)("tms_name"), _
                    Query.DataTable.Rows.Item(I)("tms_feature"), _
                    Query.DataTable.Rows.Item(I)("tms_option_image") _
                    ))

            Next

            Query.DatasetClear()
            Query.SQLClear()

        End Sub
    End Class

    ' Create Message 
    Public Sub Init()
        ' Rebuilds the control from the database. It sets the font from the user language
        ' settings, clears the search and direct-input state, then disposes and reloads all
        ' functions and series. Meanwhile the combos are disabled and the wait cursor shows.
        ' Errors appear in a message box, and the combos are woken in Finally. Load_ must run
        ' first, because this relies on FQuery and on the configured search records.
        Dim saveCursor As Windows.Forms.Cursor

        saveCursor = SleepListBoxMotor()
        Try
            Dim fontName As String = Utility.TUserLanguage.FontName
            Font = New Font(fontName, _
                            Utility.TUserLanguage.FontSize, _
                                      FontStyle.Regular, _
                                      GraphicsUnit.Point, Utility.TUserLanguage.FontCharset)
            ' The clearing must come before LoadFunctionSeries. SetMotorFunction appends, so
            ' without ClearFunctionSeries each function would be listed twice.
            ClearSelectMotor()
            ClearDirectMotor()
            ClearFunctionSeries()
            LoadFunctionSeries()
        Catch ex As Exception
            MessageBox.Show(ex.Message(), "UnitFrameSelectPowerParts.vb: FrameSelectPowerParts.Init")
        Finally
            WakeUpListBoxMotor(saveCursor)

        End Try

    End Sub

    ''' <summary>
    ''' Makes the given motor the search-mode selection, then raises ButtonSelectOption's Click
    ''' through PerformClick.
    ''' </summary>
    Public Sub SetMotor(ByVal Motor As TMotor)
        FCurrentSelectMotor = Motor
        ButtonSelectOption.PerformClick()
    End Sub

#Region "Save & Load"
    ' Save Status
    Public Sub SaveStatus(ByVal Node As Xml.XmlElement, Optional ByVal Doc As Xml.XmlDocument = Nothing)
        ' Writes the selection state as child elements of Node, created through Doc, which must be
        ' supplied even though it is Optional. Both the function and the series combo need a
        ' selection, because their indexes pick the objects whose codes are saved.
        Dim XmlObj As Xml.XmlElement
        Dim distText As Xml.XmlText
        Dim paramNode As Xml.XmlElement
        Dim distTextType As Xml.XmlText
        'SearchcWZ FunctionID/SeriesID
        Dim SearchNode As Xml.XmlElement
        Dim I As Integer
        Dim XmlWhere As Xml.XmlElement
        Dim idAttribute As XmlAttribute
        Dim textWhere As Xml.XmlText
        Dim motorFunction As TMotorFunction
        Dim motorSeries As TMotorSeries

        ' DirectInput /if DirectInput Motornumbercode,Ampcode(Xml.XmlElement,Xml.XmlText) 
        paramNode = Doc.CreateElement("CurrentSelectButton")
        Node.AppendChild(paramNode)
        ' ButtonSearchItem is enabled only while direct input is shown, so its state tells which
        ' mode is active.
        If ButtonSearchItem.Enabled = True Then
            distTextType = Doc.CreateTextNode("DirectInput")
        Else
            distTextType = Doc.CreateTextNode("SearchItem")
        End If
        paramNode.AppendChild(distTextType)

        paramNode = Doc.CreateElement("CurrentInputMotor")
        Node.AppendChild(paramNode)
        distText = Doc.CreateTextNode(TextBoxDIMotorModel.Text)
        paramNode.AppendChild(distText)

        ' A SelectedIndex of -1 in either combo throws here.
        motorFunction = CType(FMotorFunctionList(ComboBoxMotorFunction.SelectedIndex), TMotorFunction)
        motorSeries = CType(motorFunction.FMotorSeriesList.Item(ComboBoxMotorSeries.SelectedIndex), TMotorSeries)

        paramNode = Doc.CreateElement(XML_CONST.XML_OPTION_SELECT_FUNCTION)
        Node.AppendChild(paramNode)
        distText = Doc.CreateTextNode(motorFunction.ID.ToString)
        paramNode.AppendChild(distText)

        ' The amplifier text is saved only for non-brushless products; SetStatus restores it under
        ' the same condition.
        If My.Forms.FormMain.intProductType <> BRUSHLESS Then
            paramNode = Doc.CreateElement("CurrentInputAmp")
            Node.AppendChild(paramNode)
            distText = Doc.CreateTextNode(EditDIAmpModel.Text)
            paramNode.AppendChild(distText)
        End If

        paramNode = Doc.CreateElement(XML_CONST.XML_OPTION_SELECT_SERIES)
        Node.AppendChild(paramNode)
        distText = Doc.CreateTextNode(motorSeries.MotorSeriesID.ToString)
        paramNode.AppendChild(distText)

        SearchNode = Doc.CreateElement("SearchCondition")
        Node.AppendChild(SearchNode)

        ' Writes one element per criterion, named by its XMLName. A criterion the user never chose
        ' (CurrentSelectID -1) gets an empty element with no filters.
        For I = LBound(FMotorSearchArray) To UBound(FMotorSearchArray)
            XmlObj = Doc.CreateElement(FMotorSearchArray(I).XMLName)
            SearchNode.AppendChild(XmlObj)

            If FMotorSearchArray(I).CurrentSelectID <> -1 Then

                paramNode = Doc.CreateElement("CurrentID")
                XmlObj.AppendChild(paramNode)
                distText = Doc.CreateTextNode(FMotorSearchArray(I).CurrentSelectID.ToString)
                paramNode.AppendChild(distText)

                For J As Integer = LBound(FMotorSearchArray(I).SqlSearchSqlWhere) To UBound(FMotorSearchArray(I).SqlSearchSqlWhere)
                    ' An Integer compared with Nothing is compared with 0, so empty slots are
                    ' skipped. Example: slot 1 holding 3 writes <Where id="1">3</Where>, and
                    ' SetStatus stores that back into slot 1.
                    If FMotorSearchArray(I).SqlSearchSqlWhere(J) <> Nothing Then

                        XmlWhere = Doc.CreateElement("Where")
                        XmlObj.AppendChild(XmlWhere)
                        textWhere = Doc.CreateTextNode(FMotorSearchArray(I).SqlSearchSqlWhere(J).ToString)
                        XmlWhere.AppendChild(textWhere)

                        idAttribute = Doc.CreateAttribute("id")
                        idAttribute.Value = J.ToString
                        XmlWhere.Attributes.Append(idAttribute)

                    End If
                Next
            End If
        Next
    End Sub

    ' Load Status
    Public Sub SetStatus(ByVal Node As Xml.XmlElement, Optional ByVal Doc As Xml.XmlDocument = Nothing)
        ' Restores what SaveStatus wrote: function, series, criterion filters and selections. It
        ' then runs one motor search and restores the mode and the typed models. Init rebuilds
        ' everything first, so any earlier state is discarded. Absent elements are skipped, but
        ' malformed numbers make Integer.Parse throw out of this method.
        Dim CurrentID As String                                 'Current SearchID
        Dim XmlDirectValue As Xml.XmlElement                    ' DirectInput
        Dim XmlCcurrentButton As Xml.XmlElement                 ' CurrentStatus OptionButton
        Dim XmlCurrentFunctionName As Xml.XmlElement
        Dim XmlCurrentSeriesName As Xml.XmlElement
        Dim XmlCurrentAmpModel As Xml.XmlElement                ' if Brusheless amp strMsvAmplifier3 Ampcode
        Dim RowsID As Integer                                   ' List Row id
        Dim FunctionID As Integer
        Dim FunctionDataID As Integer
        Dim SeriesID As Integer
        Dim SeriesDataID As Integer
        Dim MotorFunctionObj As TMotorFunction
        Dim MotorSeriesObj As TMotorSeries
        Dim XmlSearchCondition As Xml.XmlElement
        Dim ComboSearchID As Integer
        Dim CurrentRowID As Integer
        Dim ListRowID As Integer
        Dim CurrentWhereID As Integer
        Dim WhereLowerBound As Integer
        Dim WhereUpperBound As Integer
        Dim bolCurrentIDSearched As Boolean                     ' CurrentID SearchCondition Word Search
        Dim temp As String                                      ' CurrentID Save temporary
        Dim Target As String
        Dim XmlCurrentNodeRange As Xml.XmlElement
        Dim motorFunction As TMotorFunction                     ' Search SeriesID Motorfunction Class
        Dim motorSeries As TMotorSeries                         ' Search SeriesID To Select SeriesObj 

        ' Keeps SearchMotor idle through Init and the combo rebuilds below. The Finally resets the
        ' flag even when parsing throws.
        FLoadingStatus = True
        Try
            Init()

            ' Current Function and Series Clear
            FCurrentFunctionID = Nothing
            FCurrentSeriesID = Nothing
            ' Step1 Function & Series 
            XmlCurrentFunctionName = Node.SelectSingleNode(XML_CONST.XML_OPTION_SELECT_FUNCTION)
            If IsNothing(XmlCurrentFunctionName) = False Then
                ' When no listed function has the saved code, the list is rebuilt holding only
                ' that function, read from m_motor_function without the mmf_hide filter. A saved
                ' code of 0 also takes that path, since FCurrentFunctionID uses 0 for none.
                FunctionID = Integer.Parse(XmlCurrentFunctionName.InnerText)
                For FunctionDataID = 0 To ComboBoxMotorFunction.Items.Count - 1 ' Mark
                    MotorFunctionObj = CType(FMotorFunctionList.Item(FunctionDataID), TMotorFunction)
                    If MotorFunctionObj.ID = FunctionID Then
                        ' FunctionIDActive 
                        ComboBoxMotorFunction.SelectedIndex = FunctionDataID
                        ' With a Nothing sender the handler returns at once.
                        ComboBoxMotorFunctionChange(Nothing, New System.EventArgs())
                        FCurrentFunctionID = MotorFunctionObj.ID
                        Exit For
                    End If
                Next
                ' FunctionID Not SelectedID To Update Select FunctionObj
                If FCurrentFunctionID = Nothing Then
                    ' FunctionObjList Delete
                    ClearMotorFunction()
                    ' Current Function ID  
                    FCurrentFunctionID = FunctionID
                    ' Render Function SeriesList 
                    SetMotorFunction("SELECT * FROM m_motor_function WHERE mmf_cd = " & FunctionID.ToString)
                    'Render  
                    LoadMotorFunction()
                End If
            Else
                ' With no saved function, the existing function list is shown again, each
                ' function's series are reloaded, and the first function is selected.
                LoadMotorFunction()
            End If
            'Series
            XmlCurrentSeriesName = Node.SelectSingleNode(XML_CONST.XML_OPTION_SELECT_SERIES)
            If IsNothing(XmlCurrentSeriesName) = False Then
                SeriesID = Integer.Parse(XmlCurrentSeriesName.InnerText)

                ' Searches the series of the function now selected in the combo; a match clears
                ' FCurrentSeriesID, so that the series handler below rebuilds the lists for it.
                For SeriesDataID = 0 To ComboBoxMotorSeries.Items.Count - 1 'Mark Select Function
                    MotorFunctionObj = CType(FMotorFunctionList.Item(ComboBoxMotorFunction.SelectedIndex), TMotorFunction)
                    MotorSeriesObj = CType(MotorFunctionObj.FMotorSeriesList.Item(SeriesDataID), TMotorSeries)
                    If MotorSeriesObj.MotorSeriesID = SeriesID Then
                        ' Update SeriesActive 
                        ComboBoxMotorSeries.SelectedIndex = SeriesDataID
                        ' To Update SeriesObj Parameter
                        FCurrentSeriesID = Nothing
                        Exit For
                    End If
                Next

            End If
            ' Returns at once when FCurrentSeriesID already equals the selected series, as when a
            ' function change above built the lists for its first series and no saved series
            ' matched. After a match, FCurrentSeriesID is 0, so the lists are rebuilt for that series.
            ComboBoxMotorSeriesChange(Nothing, New System.EventArgs())

            'Searchcode
            bolCurrentIDSearched = False
            ' Criterion state is restored only after the series handler has built the combo lists,
            ' because CurrentID matching looks up codes in ListName.
            XmlSearchCondition = Node.SelectSingleNode("SearchCondition")
            ' finish Function & Series Select SearchCondition Search Load 
            If Not IsNothing(XmlSearchCondition) Then
                ' Every record shares the slot bounds set by ClearSearchWhere, 0 to 10, so record
                ' 0's bounds serve for all of them.
                WhereLowerBound = LBound(FMotorSearchArray(LBound(FMotorSearchArray)).SqlSearchSqlWhere)
                WhereUpperBound = UBound(FMotorSearchArray(LBound(FMotorSearchArray)).SqlSearchSqlWhere)

                For ComboSearchID = LBound(FMotorSearchArray) To UBound(FMotorSearchArray)
                    'Search List Current Id current Sql 
                    XmlCurrentNodeRange = XmlSearchCondition.SelectSingleNode(FMotorSearchArray(ComboSearchID).XMLName)
                    If Not IsNothing(XmlCurrentNodeRange) Then
                        ' Walks the children SaveStatus wrote for this criterion: one CurrentID
                        ' and any Where elements keyed by id. Where values go through
                        ' Integer.Parse, so non-numeric text throws. This Try has only a Finally,
                        ' so such an exception leaves SetStatus once FLoadingStatus is reset.
                        For CurrentRowID = 0 To XmlCurrentNodeRange.ChildNodes.Count - 1
                            XmlDirectValue = CType(XmlCurrentNodeRange.ChildNodes(CurrentRowID), XmlElement) 'Node Contain Item
                            'Current ID Searchword
                            If XmlDirectValue.Name = "Where" Then

                                '  Search Column ID Range  range Translate SQL Input
                                If Integer.TryParse(XmlDirectValue.GetAttribute("id"), CurrentWhereID) = False Then
                                    ' The -1 fails the range check below, so an unreadable id is
                                    ' ignored, just as an id outside 0 to 10 is.
                                    CurrentWhereID = -1  ' Translate failure To arbitrary
                                End If
                                '  SqlSearch    UnitType OK 
                                If (CurrentWhereID <> -1) AndAlso _
                                   (CurrentWhereID <= WhereUpperBound) AndAlso _
                                   (CurrentWhereID >= WhereLowerBound) Then
                                    ' Store SQL Input id and (temp) Add input
                                    FMotorSearchArray(ComboSearchID).SqlSearchSqlWhere(CurrentWhereID) = (Integer.Parse(XmlDirectValue.InnerText))
                                    '  OK
                                End If
                            ElseIf XmlDirectValue.Name = "CurrentID" Then
                                ' CurrentID Parameter Obtain 
                                ' Current ID Intemp 
                                temp = XmlDirectValue.InnerText
                                ' Search Name ComboListComparison   
                                For ListRowID = 0 To FMotorSearchArray(ComboSearchID).ListName.Count - 1
                                    ' Selects the combo row whose code equals the saved CurrentID
                                    ' text; under Option Compare Text this = compares
                                    ' case-insensitively. Setting SelectedIndex raises no
                                    ' SelectionChangeCommitted, so CurrentSelectID stays at the -1
                                    ' that Init left.
                                    If (FMotorSearchArray(ComboSearchID).ListName.Item(ListRowID) = temp) Then
                                        ' finish Combo Row Store
                                        FMotorSearchArray(ComboSearchID).ComboName.SelectedIndex = ListRowID
                                        bolCurrentIDSearched = True
                                        Exit For
                                    End If
                                Next
                            End If
                        Next
                    End If
                Next
            End If
        Finally
            FLoadingStatus = False
        End Try
        ' Falls back to the series selected in the combos while FCurrentSeriesID is still 0. Both
        ' combo indexes must be valid here.
        If FCurrentSeriesID = Nothing Then
            MotorFunctionObj = CType(FMotorFunctionList.Item(ComboBoxMotorFunction.SelectedIndex), TMotorFunction)
            MotorSeriesObj = CType(MotorFunctionObj.FMotorSeriesList.Item(ComboBoxMotorSeries.SelectedIndex), TMotorSeries)
            FCurrentSeriesID = MotorSeriesObj.MotorSeriesID
        End If
        ' A rebuild would reset each criterion to its first row, because CurrentSelectID is -1, so
        ' it runs only when no saved CurrentID matched. In that case it narrows the lists by the
        ' Where slots restored above.
        If bolCurrentIDSearched = False Then
            UpdateSearchComboBox()
        End If

        ' First search with the restored selections, now that FLoadingStatus is False.
        SearchMotor()
        ' Keeps SearchMotor idle while the mode and the typed models are restored.
        FLoadingStatus = True
        Try
            XmlCcurrentButton = Node.SelectSingleNode("CurrentSelectButton")
            If Not IsNothing(XmlCcurrentButton) Then
                If XmlCcurrentButton.InnerText = "DirectInput" Then
                    ' The mode is restored through the click handlers. To decide whether to focus
                    ' the motor text box, ButtonDirectInputClick checks _FLoadingStatus, not the
                    ' flag raised here.
                    ButtonDirectInputClick(Nothing, New System.EventArgs())
                Else
                    ButtonSearchItemClick(Nothing, New System.EventArgs())
                End If
            End If
            XmlDirectValue = Node.SelectSingleNode("CurrentInputMotor")
            If IsNothing(XmlDirectValue) = False Then
                ' Saved text goes through Utility.TUtility.Sanitizing, as CheckError does with
                ' typed text.
                TextBoxDIMotorModel.Text = (Utility.TUtility.Sanitizing(XmlDirectValue.InnerText))
            End If

            If (My.Forms.FormMain.intProductType <> BRUSHLESS) Then
                XmlDirectValue = Node.SelectSingleNode("CurrentInputAmp")
                If IsNothing(XmlDirectValue) = False Then
                    EditDIAmpModel.Text = (Utility.TUtility.Sanitizing(XmlDirectValue.InnerText))
                End If
            End If
        Finally
            FLoadingStatus = False
        End Try
    End Sub
#End Region

#Region "MainPanelAllClose"
    ''' <summary>
    ''' Maps each control name to its control, for every descendant of Container.
    ''' </summary>
    Private Shared Function CreateControlCollection(ByVal Container As Control) As Hashtable
        Dim result As Hashtable

        result = New Hashtable

        AppendControlCollection(Container, result)

        Return result
    End Function

    ''' <summary>
    ''' Recurses into a child's children before storing the child itself. With duplicate names, the
    ''' control stored last wins. The enumerator is disposed in Finally when it supports
    ''' IDisposable.
    ''' </summary>
    Private Shared Sub AppendControlCollection(ByVal Container As Control, ByVal Hash As Hashtable)
        Dim childControl As Control
        Dim [eNum] As System.Collections.IEnumerator

        Try

            [eNum] = Container.Controls.GetEnumerator

            While [eNum].MoveNext
                childControl = CType([eNum].Current, Control)

                If childControl.Controls.Count > 0 Then
                    AppendControlCollection(childControl, Hash)
                End If

                Hash(childControl.Name) = childControl
            End While

        Finally
            If TypeOf [eNum] Is IDisposable Then
                TryCast([eNum], IDisposable).Dispose()
            End If

        End Try
    End Sub
    ''' <summary>
    ''' Enables or disables every ComboBox anywhere inside CC. The exact-type test skips classes
    ''' derived from ComboBox. When enabling, a combo with no items is left as it is, so empty
    ''' criteria stay disabled.
    ''' </summary>
    Private _
    Sub MainPanelAllChange(ByVal CC As Control, ByVal Enabled As Boolean)
        Dim hash As Hashtable
        Dim targetControl As Control
        Dim [eNum] As System.Collections.IEnumerator
        Dim cbox As ComboBox

        hash = CreateControlCollection(CC)
        Try
            [eNum] = hash.Values.GetEnumerator
            While [eNum].MoveNext

                targetControl = TryCast([eNum].Current, Control)
                If targetControl.[GetType]() Is GetType(ComboBox) Then
                    cbox = TryCast(targetControl, ComboBox)

                    If Enabled = True And cbox.Items.Count = 0 Then
                        Continue While
                    End If
                    targetControl.Enabled = Enabled
                End If
            End While

        Finally
            If TypeOf [eNum] Is IDisposable Then
                TryCast([eNum], IDisposable).Dispose()
            End If
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Designer setup, then an empty feature label and empty result and function lists. The search
    ''' records stay unconfigured until Load_ runs.
    ''' </summary>
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        LabelFeature.Text = ""
        FMotorSelectList = New TMotorList()
        FMotorDirectList = New TMotorList()

        FMotorFunctionList = New List(Of Object)()

    End Sub

    '   Inputbutton Click Start Search Motor Parameter Search
    Private _
   Sub ButtonDirectInputClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonDirectInput.Click

        ' Switches to direct-input mode. Its group box replaces the search group box at the same
        ' spot placed by Load_, and ButtonSearchItem becomes the way back, which GetData and
        ' SaveStatus read as the mode flag.
        ButtonDirectInput.Enabled = False
        ButtonSearchItem.Enabled = True
        GroupBoxDirectInput.Visible = True
        GroupBoxMotorNumber.Visible = False
        If _FLoadingStatus = False Then
            TextBoxDIMotorModel.Focus()
        End If
        MainPanelAllChange(Me, False)
        ' MainPanelAllChange disabled every ComboBox, this one included, so it is enabled again
        ' for the typed search.
        ComboBoxDIGearRate.Enabled = True
    End Sub
    Private _
    Sub ButtonSearchItemClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonSearchItem.Click

        ' Back to search mode; only criterion combos that have items are enabled again.
        ButtonDirectInput.Enabled = True
        ButtonSearchItem.Enabled = False
        GroupBoxDirectInput.Visible = False
        GroupBoxMotorNumber.Visible = True
        MainPanelAllChange(Me, True)
    End Sub
    ''' <summary>
    ''' Empties the function list without calling Dispose on its entries, unlike
    ''' ClearFunctionSeries.
    ''' </summary>
    Private Sub ClearMotorFunction()
        Dim I As Integer
        Dim MotorFunctionObj As TMotorFunction
        For I = 0 To FMotorFunctionList.Count - 1
            MotorFunctionObj = TryCast(FMotorFunctionList.Item(I), TMotorFunction)
            If Not IsNothing(MotorFunctionObj) Then
                MotorFunctionObj = Nothing
            End If
        Next I
        FMotorFunctionList.Clear()
    End Sub

    ''' <summary>
    ''' Setup that must run before the rest. It keeps Query as the shared FQuery, stacks the two
    ''' group boxes, and configures the eleven search records. It then loads the message texts, the
    ''' money symbol and the direct-input gear rates, and finally the functions and series.
    ''' Brushless products also get the with-cable combo. Several lookups read Rows(0) without a
    ''' count check, so the matching s_config and s_message rows must exist.
    ''' </summary>
    Public Sub Load_(ByVal Query As TADOQuery)
        Dim Index As Integer
        Dim I As Integer

        FQuery = Query

        FCurrentFunctionID = Nothing
        FCurrentSeriesID = Nothing

        ButtonDISelectOption.Enabled = False

        ' The direct-input box sits exactly over the search box, and the mode buttons toggle which
        ' one is visible.
        GroupBoxDirectInput.Left = GroupBoxMotorNumber.Left
        GroupBoxDirectInput.Top = GroupBoxMotorNumber.Top
        GroupBoxDirectInput.Visible = False
        GroupBoxMotorNumber.Visible = True

        ButtonSearchItem.Enabled = False
        ButtonDirectInput.Enabled = True

        Index = FMotorSearchArray.Count()

        If My.Forms.FormMain.intProductType = BRUSHLESS Then

            GroupBoxAmp.Visible = True

            FWithCableMaster = New Generic.List(Of String)
            ' LoadMaster puts an empty entry first, and Remove drops that first empty string.
            ' Index 0 is then the first m_search_with_cable row and index 1 the second, which
            ' later code treats as the with-cable choice.
            LoadMaster(FWithCableMaster, "mswc_name", _
                   "m_search_with_cable", "mswc_orderby")
            FWithCableMaster.Remove("")

            ComboBoxWithPowerCable.Items.AddRange(FWithCableMaster.ToArray())
            ComboBoxWithPowerCable.SelectedIndex = 0

        End If

        ' ListName must exist before any rebuild, and -1 marks every criterion as not yet chosen.
        For I = 0 To FMotorSearchArray.Count - 1
            FMotorSearchArray(I).ListName = New List(Of String)
            FMotorSearchArray(I).CurrentSelectID = -1
        Next

        ' Output 
        FMotorSearchArray(0).ComboName = ComboBoxOutput
        ' Each record gets its combo, its XML element name, the columns it adds to the motor
        ' search, the code and name columns for its own list, its join, its filter prefix and its
        ' grouping. The array index is also the criterion's slot index in every SqlSearchSqlWhere
        ' array.
        FMotorSearchArray(0).XMLName = XML_CONST.XML_OPTION_SELECT_OUTPUT


        FMotorSearchArray(0).MotorSqlSelect = " mso_name, mso_n_output "
        FMotorSearchArray(0).SqlSelect = " mso_cd, mso_name "
        FMotorSearchArray(0).SqlFromJoin = " INNER JOIN m_search_output AS mso ON msv.msv_mso_cd = mso.mso_cd "
        FMotorSearchArray(0).SqlWhere1 = " msv_mso_cd = " '1st join Only
        FMotorSearchArray(0).SqlOrderBy = " GROUP BY mso_cd, mso_name, mso_orderby ORDER BY mso_orderby "

        FMotorSearchArray(1).ComboName = ComboBoxPhase
        FMotorSearchArray(1).XMLName = XML_CONST.XML_OPTION_SELECT_PHASE
        FMotorSearchArray(1).MotorSqlSelect = " msp_name "
        FMotorSearchArray(1).SqlSelect = " msp_cd, msp_name "
        FMotorSearchArray(1).SqlFromJoin = " INNER JOIN m_search_phase AS msp ON msv.msv_msp_cd = msp.msp_cd "
        FMotorSearchArray(1).SqlWhere1 = " msv_msp_cd = "
        FMotorSearchArray(1).SqlOrderBy = " GROUP BY msp_cd, msp_name, msp_orderby ORDER BY msp_orderby "

        FMotorSearchArray(2).ComboName = ComboBoxSupply
        FMotorSearchArray(2).XMLName = XML_CONST.XML_OPTION_SELECT_SUPPLY
        FMotorSearchArray(2).MotorSqlSelect = " mss_name, mss_n_supply "
        FMotorSearchArray(2).SqlSelect = " mss_cd, mss_name "
        FMotorSearchArray(2).SqlFromJoin = " INNER JOIN m_search_supply AS mss ON msv.msv_mss_cd = mss.mss_cd "
        FMotorSearchArray(2).SqlWhere1 = " msv_mss_cd = "
        FMotorSearchArray(2).SqlOrderBy = " GROUP BY mss_cd, mss_name, mss_orderby ORDER BY mss_orderby "

        FMotorSearchArray(3).ComboName = ComboBoxBrake
        FMotorSearchArray(3).XMLName = XML_CONST.XML_OPTION_SELECT_BRAKE
        FMotorSearchArray(3).MotorSqlSelect = " msb_name, msb_n_brake "
        FMotorSearchArray(3).SqlSelect = " msb_cd, msb_name "
        ' The brake master row must match both the motor value column and the ext-code column.
        FMotorSearchArray(3).SqlFromJoin = " INNER JOIN m_search_brake AS msb ON (msv.msv_msb_cd = msb.msb_cd) AND (mxc.mxc_msb_cd = msb.msb_cd) "
        FMotorSearchArray(3).SqlWhere1 = " msv_msb_cd = "
        FMotorSearchArray(3).SqlOrderBy = " GROUP BY msb_cd, msb_name, msb_orderby ORDER BY msb_orderby "

        FMotorSearchArray(4).ComboName = ComboBoxEncoder
        FMotorSearchArray(4).XMLName = XML_CONST.XML_OPTION_SELECT_ENCODER
        FMotorSearchArray(4).MotorSqlSelect = " mse_name, mse_range, mse_m_res "
        FMotorSearchArray(4).SqlSelect = " mse_cd, mse_name "
        FMotorSearchArray(4).SqlFromJoin = " INNER JOIN m_search_encoder AS mse ON msv.msv_mse_cd = mse.mse_cd "
        FMotorSearchArray(4).SqlWhere1 = " msv_mse_cd = "
        FMotorSearchArray(4).SqlOrderBy = " GROUP BY mse_cd, mse_name, mse_orderby ORDER BY mse_orderby "

        FMotorSearchArray(5).ComboName = ComboBoxGear
        FMotorSearchArray(5).XMLName = XML_CONST.XML_OPTION_SELECT_GEAR
        FMotorSearchArray(5).MotorSqlSelect = " msmg_name "
        FMotorSearchArray(5).SqlSelect = " msmg_cd, msmg_name "
        FMotorSearchArray(5).SqlFromJoin = " INNER JOIN m_search_motor_gear AS msmg ON (msv.msv_msmg_cd = msmg.msmg_cd) AND (mxc.mxc_msmg_cd = msmg.msmg_cd) "
        FMotorSearchArray(5).SqlWhere1 = " msv_msmg_cd = "
        ' Only the gear record has a second filter, so a gear choice narrows by msv_msmg_cd and by
        ' mxc_msmg_cd with the same code.
        FMotorSearchArray(5).SqlWhere2 = " mxc_msmg_cd = "
        FMotorSearchArray(5).SqlOrderBy = " GROUP BY msmg_cd, msmg_name, msmg_orderby ORDER BY msmg_orderby "

        FMotorSearchArray(6).ComboName = ComboBoxOilSeal
        FMotorSearchArray(6).XMLName = XML_CONST.XML_OPTION_SELECT_OILSEAL
        FMotorSearchArray(6).MotorSqlSelect = " msos_name "
        FMotorSearchArray(6).SqlSelect = " msos_cd, msos_name "
        FMotorSearchArray(6).SqlFromJoin = " INNER JOIN m_search_oil_seal AS msos ON mxc.mxc_msos_cd = msos.msos_cd "
        ' Oil seal, motor shaft, gear type and gear shaft filter on mxc columns instead of msv
        ' ones.
        FMotorSearchArray(6).SqlWhere1 = " mxc_msos_cd = "
        FMotorSearchArray(6).SqlOrderBy = " GROUP BY msos_cd, msos_name, msos_orderby ORDER BY msos_orderby "

        FMotorSearchArray(7).ComboName = ComboBoxMotorShaft
        FMotorSearchArray(7).XMLName = XML_CONST.XML_OPTION_SELECT_MOTORSHAFT
        FMotorSearchArray(7).MotorSqlSelect = " msms_name "
        FMotorSearchArray(7).SqlSelect = " msms_cd, msms_name "
        FMotorSearchArray(7).SqlFromJoin = " INNER JOIN m_search_motor_shaft AS msms ON mxc.mxc_msms_cd = msms.msms_cd "
        FMotorSearchArray(7).SqlWhere1 = " mxc_msms_cd = "
        FMotorSearchArray(7).SqlOrderBy = " GROUP BY msms_cd, msms_name, msms_orderby ORDER BY msms_orderby "

        FMotorSearchArray(8).ComboName = ComboBoxGearType
        FMotorSearchArray(8).XMLName = XML_CONST.XML_OPTION_SELECT_GEARTYPE
        FMotorSearchArray(8).MotorSqlSelect = " msgt_name "
        FMotorSearchArray(8).SqlSelect = " msgt_cd, msgt_name "
        FMotorSearchArray(8).SqlFromJoin = " INNER JOIN m_search_gear_type AS msgt ON mxc.mxc_msgt_cd = msgt.msgt_cd "
        FMotorSearchArray(8).SqlWhere1 = " mxc_msgt_cd = "
        FMotorSearchArray(8).SqlOrderBy = " GROUP BY msgt_cd, msgt_name, msgt_orderby ORDER BY msgt_orderby "

        FMotorSearchArray(9).ComboName = ComboBoxGearRate
        FMotorSearchArray(9).XMLName = XML_CONST.XML_OPTION_SELECT_GEARRATE
        FMotorSearchArray(9).MotorSqlSelect = " msgr_name, msgr_value "
        FMotorSearchArray(9).SqlSelect = " msgr_cd, msgr_name "
        FMotorSearchArray(9).SqlFromJoin = " INNER JOIN m_search_gear_rate AS msgr ON (msv.msv_msgr_cd = msgr.msgr_cd) AND (mxc.mxc_msgr_cd = msgr.msgr_cd) "
        FMotorSearchArray(9).SqlWhere1 = " msv_msgr_cd = "
        FMotorSearchArray(9).SqlOrderBy = " GROUP BY msgr_cd, msgr_name, msgr_orderby ORDER BY msgr_orderby "

        FMotorSearchArray(10).ComboName = ComboBoxGearShaft
        FMotorSearchArray(10).XMLName = XML_CONST.XML_OPTION_SELECT_GEARSHAFT
        FMotorSearchArray(10).MotorSqlSelect = " msgs_name "
        FMotorSearchArray(10).SqlSelect = " msgs_cd, msgs_name "
        FMotorSearchArray(10).SqlFromJoin = " INNER JOIN m_search_gear_shaft AS msgs ON mxc.mxc_msgs_cd = msgs.msgs_cd "
        FMotorSearchArray(10).SqlWhere1 = " mxc_msgs_cd = "
        FMotorSearchArray(10).SqlOrderBy = " GROUP BY msgs_cd, msgs_name, msgs_orderby ORDER BY msgs_orderby "

        ' These must match the array positions configured above; ComboBoxToUpdate and the gear
        ' helpers rely on them.
        FMotorSearchHash.Output = 0
        FMotorSearchHash.Phase = 1
        FMotorSearchHash.Supply = 2
        FMotorSearchHash.Brake = 3
        FMotorSearchHash.Encoder = 4
        FMotorSearchHash.Gear = 5
        FMotorSearchHash.OilSeal = 6
        FMotorSearchHash.MotorShaft = 7
        FMotorSearchHash.GearType = 8
        FMotorSearchHash.GearRate = 9
        FMotorSearchHash.GearShaft = 10

        Query.DatasetClear()
        Query.SQLClear()
        ' Only the first s_config row of class money_symbol is used, and only its cfg_name. With
        ' no rows, Rows(0) throws.
        Query.SQL = "SELECT cfg_value,cfg_name FROM s_config WHERE cfg_class=?"
        Query.SetAdapter()
        Query.SetParam.SelectCommand.Parameters.Add( _
           "@cfg_class", OleDb.OleDbType.VarChar).Value = "money_symbol"
        Query.Open()

        FMoneySymbol = Query.DataTable.Rows(0)("cfg_name")
        Query.DatasetClear()
        Query.SQLClear()
        ' The message query text is set once. AllPaster, AutoPaster and the lookups below add the
        ' class and control parameters for each open, and only the dataset is cleared between
        ' them.
        Query.SQL = "SELECT msg_value FROM s_message " + _
                           "WHERE msg_class=? AND msg_control=? ORDER BY msg_cd"

        ' Fills the texts of the labels, group boxes, buttons and panels inside both panels from
        ' s_message, keyed by control name.
        AllPaster(Query, PanelMain)
        AllPaster(Query, PanelSearchResult)

        Query.DatasetClear()
        Query.SetAdapter()
        Query.SetParam.SelectCommand.Parameters.Add( _
           "@msg_class", OleDb.OleDbType.VarChar).Value = "frame_select_power_parts"
        Query.SetParam.SelectCommand.Parameters.Add( _
           "@msg_control", OleDb.OleDbType.VarChar).Value = "ClearOptionMessage"
        Query.Open()

        FClearMessage = Query.DataTable.Rows(0)("msg_value")
        Query.DatasetClear()

        Query.SetAdapter()
        Query.SetParam.SelectCommand.Parameters.Add( _
           "@msg_class", OleDb.OleDbType.VarChar).Value = "frame_select_power_parts"
        Query.SetParam.SelectCommand.Parameters.Add( _
           "@msg_control", OleDb.OleDbType.VarChar).Value = "DIMissingMotor"
        Query.Open()
        FDIMissingMotor = Query.DataTable.Rows(0)("msg_value")
        Query.DatasetClear()

        Query.SetAdapter()
        ' The amplifier message comes from class frame_select_option_series; when no row exists it
        ' becomes empty text.
        Query.SetParam.SelectCommand.Parameters.Add( _
           "@msg_class", OleDb.OleDbType.VarChar).Value = "frame_select_option_series"
        Query.SetParam.SelectCommand.Parameters.Add( _
           "@msg_control", OleDb.OleDbType.VarChar).Value = "DIMissingAmp"
        Query.Open()

        If Query.DataTable.Rows.Count = 0 Then
            FDIMissingAmp = ""
        Else
            FDIMissingAmp = Query.DataTable.Rows(0)("msg_value")
        End If
        Query.DatasetClear()

        Query.DatasetClear()
        Query.SQLClear()
        Query.SQL = "SELECT msgr_cd, msgr_name FROM m_search_gear_rate WHERE" + _
                    " msgr_hide = 0 ORDER BY msgr_orderby"
        Query.SetAdapter()
        ' The loop stops at Count - 2, so the last gear rate row returned is left out of the
        ' direct-input combo. SelectedIndex 0 below needs at least one row to have been added.
        Query.Open()

        ' Gear Rate Insert
        For I = 0 To Query.DataTable.Rows.Count - 2
            ComboBoxDIGearRate.Items.Add(Query.DataTable.Rows(I)("msgr_name"))
        Next

        Query.DatasetClear()
        Query.SQLClear()
        ComboBoxDIGearRate.SelectedIndex = 0
        LabelDIGearRate.Text = LabelGearRate.Text

        ' Appends to FMotorFunctionList, which the constructor left empty.
        LoadFunctionSeries()

        ' The direct-input gear rate is shown only for brushless products; for other products it
        ' stays loaded but hidden.
        If My.Forms.FormMain.intProductType <> BRUSHLESS Then
            LabelDIGearRate.Visible = False
            ComboBoxDIGearRate.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Loads the visible functions ordered by mmf_order and shows them. Callers clear
    ''' FMotorFunctionList first, because the load appends.
    ''' </summary>
    Public Sub LoadFunctionSeries()
        SetMotorFunction("SELECT * FROM m_motor_function WHERE mmf_hide = 0 ORDER BY mmf_order")
        LoadMotorFunction()
    End Sub

    ''' <summary>
    ''' Runs Sql on the shared query and appends one TMotorFunction per row from mmf_cd, mmf_name
    ''' and mmf_feature. The list is not cleared here.
    ''' </summary>
    Public Sub SetMotorFunction(ByVal Sql As String)
        Dim I As Integer

        FQuery.DatasetClear()
        FQuery.SQLClear()
        FQuery.SQL = Sql
        FQuery.SetAdapter()
        FQuery.Open()

        For I = 0 To FQuery.DataTable.Rows.Count - 1
            FMotorFunctionList.Add(New TMotorFunction( _
                FQuery.DataTable.Rows.Item(I)("mmf_cd"), _
                FQuery.DataTable.Rows.Item(I)("mmf_name"), _
                FQuery.DataTable.Rows.Item(I)("mmf_feature") _
            ))
        Next

        FQuery.DatasetClear()
        FQuery.SQLClear()
    End Sub
    ''' <summary>
    ''' Removes every entry whose ID is above 900000 from the list passed in, which is
    ''' FMotorFunctionList itself. Each removal restarts the scan through a recursive call, so the
    ''' index shift after RemoveAt never skips an entry. Example: IDs 1, 900001, 2, 900002 leave 1
    ''' and 2 after two removals.
    ''' </summary>
    Function removeDebugFunction(ByVal FMotorFunctionList)
        For I = 0 To FMotorFunctionList.Count - 1
            Dim T As TMotorFunction
            T = (CType(FMotorFunctionList(I), TMotorFunction))
            If T.ID > 900000 Then
                FMotorFunctionList.RemoveAt(I)
                removeDebugFunction(FMotorFunctionList)
                Return FMotorFunctionList
            End If
        Next
        Return FMotorFunctionList
    End Function

    ''' <summary>
    ''' Shows every function in the combo, reloads each one's series from the database, then selects
    ''' the first function.
    ''' </summary>
    Public Sub LoadMotorFunction()
        Dim I As Integer
        Dim MotorFunctionObj As TMotorFunction
        ComboBoxMotorFunction.Items.Clear()
        ' Filtering happens before the combo is filled, so combo indexes and list indexes stay
        ' aligned.
        removeDebugFunction(FMotorFunctionList)
        For I = 0 To FMotorFunctionList.Count - 1
            MotorFunctionObj = TryCast(FMotorFunctionList.Item(I), TMotorFunction)

            ComboBoxMotorFunction.Items.Add(MotorFunctionObj.Name)
            MotorFunctionObj.LoadSeries(FQuery)
        Next

        ' Items.Clear left SelectedIndex at -1, so setting 0 raises SelectedIndexChanged, whose
        ' handler fills the series combo. At least one function must remain. The direct call below
        ' passes a Nothing sender and returns at once.
        ComboBoxMotorFunction.SelectedIndex = 0
        ComboBoxMotorFunctionChange(Nothing, New System.EventArgs())

    End Sub

    ''' <summary>
    ''' Runs from SelectedIndexChanged, including changes made in code. It fills the series combo
    ''' from the selected function's series list, selects the first series and hands over to the
    ''' series handler.
    ''' </summary>
    Private _
    Sub ComboBoxMotorFunctionChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxMotorFunction.SelectedIndexChanged
        'ComboBoxMotorFunction  Value Change Check (SelectedIndexChanged: Mono raises no TextChanged for a drop-down list)
        If sender Is Nothing Then
            Exit Sub
        End If

        Dim I As Integer
        Dim MotorFunctionObj As TMotorFunction
        Dim MotorSeriesObj As TMotorSeries

        ' Select Function FunctionID Get.
        MotorFunctionObj = CType(FMotorFunctionList.Item(ComboBoxMotorFunction.SelectedIndex), TMotorFunction)
        ' The current function is set before the series handler runs.
        FCurrentFunctionID = MotorFunctionObj.ID

        ComboBoxMotorSeries.BeginUpdate()

        Try
            ComboBoxMotorSeries.Items.Clear()
            ' Seriesのリスト表示          
            For I = 0 To MotorFunctionObj.FMotorSeriesList.Count - 1

                MotorSeriesObj = CType(MotorFunctionObj.FMotorSeriesList.Item(I), TMotorSeries)

                ComboBoxMotorSeries.Items.Add(MotorSeriesObj.MotorSeriesName)
            Next

        Finally
            ComboBoxMotorSeries.EndUpdate()
        End Try

        ' The function must have at least one series, or this assignment throws.
        ComboBoxMotorSeries.SelectedIndex = 0
        ' The series handler listens to SelectionChangeCommitted, which code changes do not raise,
        ' so it is called directly.
        ComboBoxMotorSeriesChange(Nothing, New System.EventArgs())

    End Sub

    ''' <summary>
    ''' Rebuilds the criterion lists for the selected series and shows its feature text. It returns
    ''' at once when that series is already current. Otherwise all filters are cleared first, so a
    ''' new series starts unfiltered.
    ''' </summary>
    Private _
    Sub ComboBoxMotorSeriesChange(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles ComboBoxMotorSeries.SelectionChangeCommitted
        Dim MotorFunctionObj As TMotorFunction
        Dim MotorSeriesObj As TMotorSeries
        Dim saveCursor As Windows.Forms.Cursor
        Dim serieID As Integer

        MotorFunctionObj = CType(FMotorFunctionList.Item(ComboBoxMotorFunction.SelectedIndex), TMotorFunction)
        MotorSeriesObj = CType(MotorFunctionObj.FMotorSeriesList.Item(ComboBoxMotorSeries.SelectedIndex), TMotorSeries)

        serieID = MotorSeriesObj.MotorSeriesID

        If FCurrentSeriesID = serieID Then
            Exit Sub
        End If

        FCurrentSeriesID = serieID
        ClearSearchWhere()

        saveCursor = SleepListBoxMotor()

        Try
            UpdateSearchComboBox()
            LabelFeature.Text = MotorSeriesObj.MotorFeature
        Finally
            WakeUpListBoxMotor(saveCursor)
        End Try

    End Sub

    ''' <summary>
    ''' Gives each record a fresh filter array of 11 slots, indices 0 to 10 matching the criterion
    ''' indices, all 0, which means no filter.
    ''' </summary>
    Public Sub ClearSearchWhere()
        Dim I, J As Integer

        For I = 0 To FMotorSearchArray.Length - 1

            FMotorSearchArray(I).SqlSearchSqlWhere = New Integer(10) {}
            For J = 0 To FMotorSearchArray(I).SqlSearchSqlWhere.Length - 1
                FMotorSearchArray(I).SqlSearchSqlWhere(J) = Nothing
            Next J
        Next
    End Sub

    ''' <summary>
    ''' Shows the wait cursor and disables the function, series and all criterion combos while the
    ''' lists rebuild. It returns the previous cursor for WakeUpListBoxMotor, which callers run in
    ''' Finally.
    ''' </summary>
    Public Function SleepListBoxMotor() As Windows.Forms.Cursor
        Dim I As Integer
        Dim SaveCursor As Windows.Forms.Cursor
        ' Cursor 
        SaveCursor = Cursor.Current

        Cursor.Current = Cursors.WaitCursor

        ' LisBox Non ActiveArea                  First Area Do Message Start
        ComboBoxMotorFunction.Enabled = False
        ComboBoxMotorSeries.Enabled = False

        For I = 0 To FMotorSearchArray.Length - 1
            FMotorSearchArray(I).ComboName.Enabled = False
        Next

        Return SaveCursor
    End Function

    ''' <summary>
    ''' Undoes SleepListBoxMotor. Criterion combos with no items stay disabled, matching
    ''' AddSearchComboBoxItem.
    ''' </summary>
    Public Sub WakeUpListBoxMotor(ByVal SaveCursor As Windows.Forms.Cursor)
        Dim I As Integer

        ComboBoxMotorFunction.Enabled = True
        ComboBoxMotorSeries.Enabled = True

        For I = 0 To FMotorSearchArray.Length - 1
            If FMotorSearchArray(I).ComboName.Items.Count <> 0 Then
                FMotorSearchArray(I).ComboName.Enabled = True
            End If
        Next

        Cursor.Current = SaveCursor
    End Sub

    ''' <summary>
    ''' Rebuilds all criterion lists for FCurrentSeriesID, then searches motors. For brushless
    ''' products it then swaps in the amplifier entry for the with-cable choice. The combos stay in
    ''' BeginUpdate until EndUpdate in Finally, and errors are shown in a message box instead of
    ''' propagating.
    ''' </summary>
    Public Sub UpdateSearchComboBox()
        Dim SearchComboBoxIndex As Integer

        For SearchComboBoxIndex = 0 To FMotorSearchArray.Count - 1

            FMotorSearchArray(SearchComboBoxIndex).ComboName.BeginUpdate()

        Next

        Try
            AddSearchComboBoxItem()
            SearchMotor()

            ' Runs after SearchMotor, because it reads the amplifiers of FCurrentSelectMotor.
            If My.Forms.FormMain.intProductType = BRUSHLESS Then

                ChangeComboBoxWithPowerCable()
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message(), "UpdateSearchComboBox")
        Finally

            ' Update Search Combo Box Lock Release
            For SearchComboBoxIndex = 0 To FMotorSearchArray.Count - 1
                FMotorSearchArray(SearchComboBoxIndex).ComboName.EndUpdate()
            Next

        End Try
        FQuery.DatasetClear()
        FQuery.SQLClear()

    End Sub
    '*******************************************************************
    '*    Name : Sub
    '*******************************************************************
    Public Sub AddSearchComboBoxItem()
        ' Refills each criterion list in index order, 0 to 10. Each list query is restricted to
        ' the current series and to the codes in its record's filter slots. Once a list is filled,
        ' its selected code is written into the matching slot of every other record. Each choice
        ' therefore narrows the lists built after it in the same pass, while earlier lists only
        ' see it on the next rebuild.
        Dim SearchComboBoxIndex As Integer      'All Execute index
        Dim CurrentRowID As Integer             ' list row detect value
        Dim CurrentWhereID As Integer           ' search where id detect value
        Dim tempSqlWhere As String

        For SearchComboBoxIndex = LBound(FMotorSearchArray) To UBound(FMotorSearchArray)
            '  Current sql ComboList Clear
            FMotorSearchArray(SearchComboBoxIndex).ListName.Clear()
            ' Clearing the items resets SelectedIndex to -1, which the default-row check below
            ' relies on.
            FMotorSearchArray(SearchComboBoxIndex).ComboName.Items.Clear()

            '' Add combox data
            FQuery.DatasetClear()
            FQuery.SQLClear()


            ' Fragments go to SQL in this order: the code and name columns, the fixed series,
            ' motor-value and ext-code joins, this criterion's join, the series filter, the slot
            ' filters, the optional cable and gear-type filters, the output exclusion, and finally
            ' GROUP BY and ORDER BY.
            FQuery.SQL = "SELECT " & FMotorSearchArray(SearchComboBoxIndex).SqlSelect   'SearchValue Get
            '  Motorcode )    article SQL New rule                
            FQuery.SQL = "FROM (((t_motor_series AS tms INNER JOIN t_motor_value AS msv ON " & _
                         "tms.tms_cd = msv.msv_tms_cd) " 'join Motorcode)
            FQuery.SQL = " INNER JOIN m_ext_code AS mxc ON tms.tms_cd = mxc.mxc_tms_cd) "
            FQuery.SQL = FMotorSearchArray(SearchComboBoxIndex).SqlFromJoin & ") "
            ' FCurrentSeriesID is concatenated as a number.
            FQuery.SQL = "WHERE tms_cd = " & FCurrentSeriesID & " "
            ' Input SqlWhereID           Array SQLWhereSerch         BottomLimit TopLimit Determine
            For CurrentWhereID = LBound(FMotorSearchArray(SearchComboBoxIndex).SqlSearchSqlWhere) To _
                                 UBound(FMotorSearchArray(SearchComboBoxIndex).SqlSearchSqlWhere)
                'Sql column 1 Specify the condition column determined currentID  nothing
                If FMotorSearchArray(SearchComboBoxIndex).SqlSearchSqlWhere(CurrentWhereID) <> 0 Then
                    tempSqlWhere = FMotorSearchArray(SearchComboBoxIndex).SqlSearchSqlWhere(CurrentWhereID)

                    ' The slot index names the criterion that set the filter, so that criterion's
                    ' SqlWhere1 is used, not this record's. Example: slot 0 holding 2 adds " AND
                    ' msv_mso_cd = 2 " to every list but Output's. A code of 0 reads as no filter.
                    FQuery.SQL = " AND " & FMotorSearchArray(CurrentWhereID).SqlWhere1 & tempSqlWhere & " "
                    ' sqlwhere2 Empty Sql Added
                    If FMotorSearchArray(CurrentWhereID).SqlWhere2 <> "" Then
                        FQuery.SQL = " AND " & FMotorSearchArray(CurrentWhereID).SqlWhere2 & tempSqlWhere & " "
                    End If
                End If
            Next

            ' RG-VXCN with power cable
            If ComboBoxWithPowerCable.SelectedIndex = 1 Then
                ' With the second with-cable entry selected, only motor values whose
                ' msv_amplifier2 is not '-' are kept.
                FQuery.SQL = " AND msv_amplifier2<>'-'"
            End If

            ' MG2-M050 Gear
            If FCurrentSeriesID = 57 Then
                ' For series code 57, and only for the gear type list, gear type code 5 alone is
                ' kept. This applies when the output combo shows "50 W" and the gear combo is on
                ' its second row.
                If FMotorSearchArray(SearchComboBoxIndex).SqlSelect.IndexOf("msgt_name") <> -1 Then
                    If (ComboBoxOutput.SelectedItem = "50 W" AndAlso _
                    ComboBoxGear.SelectedIndex = 1) Then
                        FQuery.SQL = " AND mxc_msgt_cd = 5"
                    End If
                End If
            End If

            With FQuery
                ' Drops rows whose output code is listed in t_ext_output_not for the same ext
                ' code.
                .SQL = " AND msv_mso_cd NOT IN (SELECT txon_mso_cd " & _
                        "FROM t_ext_output_not AS teon WHERE mxc.mxc_cd = teon.txon_mxc_cd) "
                .SQL = FMotorSearchArray(SearchComboBoxIndex).SqlOrderBy

                .SetAdapter()
                .Open()

                ' maxID counts the rows before the match, so at the matching row it equals that
                ' row's index. Example: CurrentSelectID 7 with codes 3, 5, 7 selects index 2.
                ' After GROUP BY the codes are unique, so at most one row matches.
                Dim maxID As Integer = 0
                For CurrentRowID = 0 To .DataTable.Rows.Count - 1
                    FMotorSearchArray(SearchComboBoxIndex).ListName.Add(CStr(.DataTable.Rows(CurrentRowID).Item(0)))
                    FMotorSearchArray(SearchComboBoxIndex).ComboName.Items.Add(.DataTable.Rows(CurrentRowID).Item(1))

                    If (FMotorSearchArray(SearchComboBoxIndex).CurrentSelectID = CInt(.DataTable.Rows(CurrentRowID).Item(0))) Then
                        FMotorSearchArray(SearchComboBoxIndex).ComboName.SelectedIndex = maxID
                    Else
                        maxID = maxID + 1
                    End If
                Next

                ' A non-empty list keeps the matched row or falls back to the first, is enabled,
                ' and passes its code on as a filter for the other criteria. An empty list is
                ' disabled and filters nothing.
                If FMotorSearchArray(SearchComboBoxIndex).ComboName.Items.Count <> 0 Then
                    If FMotorSearchArray(SearchComboBoxIndex).ComboName.SelectedIndex = -1 Then
                        FMotorSearchArray(SearchComboBoxIndex).ComboName.SelectedIndex = 0
                    End If
                    ' ListBox Enable
                    FMotorSearchArray(SearchComboBoxIndex).ComboName.Enabled = True
                    ' Combo SearchID Eligible Determine changed
                    AddSqlStatementWhere(SearchComboBoxIndex)
                ElseIf FMotorSearchArray(SearchComboBoxIndex).ComboName.Items.Count = 0 Then
                    ' ListBox Disable
                    FMotorSearchArray(SearchComboBoxIndex).ComboName.Enabled = False
                End If
            End With

            FQuery.DatasetClear()
            FQuery.SQLClear()
        Next
    End Sub
    '*******************************************************************
    '*  Name : FUNCTION
    '*******************************************************************
    Public Function GetJoinSqlWhere(ByVal ComboBoxID As Integer) As String

        ' Returns the WHERE condition for the criterion's selected code, or empty text when it has
        ' no valid selection. Example: gear code 2 gives " msv_msmg_cd =  2 AND  mxc_msmg_cd =
        ' 2"; other criteria give only the first part.
        If InComboBoxRange(ComboBoxID) = False Then
            Return ""
        End If

        Dim CurrentID As String
        Dim SqlID1 As String            ' 1st Where word 1st join
        Dim SqlID2 As String            ' 2nd Where word
        Dim ReturnSqlWhere As String

        CurrentID = FMotorSearchArray(ComboBoxID).ListName.Item(FMotorSearchArray(ComboBoxID).ComboName.SelectedIndex)

        If CurrentID = "" Then
            Return ""
        End If
        'SearchID Where word Define
        SqlID1 = FMotorSearchArray(ComboBoxID).SqlWhere1
        SqlID2 = FMotorSearchArray(ComboBoxID).SqlWhere2
        'Type Sqlwhere Define 
        ReturnSqlWhere = SqlID1 + " " + CurrentID
        If (SqlID2 <> "") Then
            ReturnSqlWhere = ReturnSqlWhere + " AND " + SqlID2 + " " + CurrentID
        End If

        Return ReturnSqlWhere
    End Function
    '*******************************************************************
    '*    Name : Sub
    '*******************************************************************
    Public Sub AddSqlStatementWhere(ByVal MotorSearchID As Integer)
        ' Copies the selected code of criterion MotorSearchID into that slot of every other
        ' record, so their lists are narrowed by it on their next query. The record's own slots
        ' are left alone, so a list is never filtered by its own choice. Does nothing without a
        ' valid selection. The code text is converted to Integer on assignment.
        Dim ComboBoxID As Integer    ' new sql 
        Dim CurrentID As Integer     ' searchword currentID
        Dim Index As Integer
        If InComboBoxRange(MotorSearchID) = False Then
            Exit Sub
        End If
        '      co Listbox        
        CurrentID = FMotorSearchArray(MotorSearchID).ListName.Item(FMotorSearchArray(MotorSearchID).ComboName.SelectedIndex)
        ' search condition store
        For Index = LBound(FMotorSearchArray) To UBound(FMotorSearchArray)
            If Index <> MotorSearchID Then
                FMotorSearchArray(Index).SqlSearchSqlWhere(MotorSearchID) = CurrentID
            End If
        Next
    End Sub
    '*******************************************************************
    '*    Name : Sub
    '*******************************************************************
    Public Sub SearchMotor()
        ' Skipped while FLoadingStatus is True. Builds the motor query from the current series and
        ' criterion selections, replaces FMotorSelectList with its rows and shows the first
        ' result. Errors appear in a message box.
        If FLoadingStatus = True Then
            Exit Sub
        End If

        Dim work As List(Of String) = New List(Of String)
        Dim MotorList As TMotorList = Nothing

        Try
            ' Current seriesID Motors SearchSqlcreate 
            MotorSqlStatementCreate(work)
            '      MotorList    update data Clear 
            ' Raw The Insert
            ' Search result                   Search result cannot acquired by
            ' Clear because You want to update
            FQuery.DatasetClear()
            FQuery.SQLClear()
            ' SQLAssign receives the statement as the ordered list of fragments built by
            ' MotorSqlStatementCreate.
            FQuery.SQLAssign(work)
            FQuery.SetAdapter()
            FQuery.Open()
            MotorList = TMotor.GetMotorList(FQuery)
            FMotorSelectList.Clear()
            FMotorSelectList.InsertRange(0, MotorList)
            FQuery.DatasetClear()
            FQuery.SQLClear()
            ' An empty result clears every search list through ClearSelectMotor.
            MotorOutputResult()
        Catch ex As Exception
            MessageBox.Show(ex.Message(), "SearchMotor")
        Finally
            work.Clear()
            If MotorList IsNot Nothing Then
                MotorList.Clear()
            End If

        End Try
    End Sub
    '*******************************************************************
    '*    Name : Sub
    '*******************************************************************
    ' AroundSQLStatementscreation 2009.06.15
    Public Sub MotorSqlStatementCreate(ByVal SqlState As List(Of String))
        ' Appends to SqlState, in order: the SELECT list, the nested FROM with fixed and
        ' per-criterion joins, the WHERE for the series and each selected criterion, and the ORDER
        ' BY. Only criteria with a valid selection take part, each adding its columns, its join
        ' and its condition. When the function's combo name contains GV, KV or GP, the m_brushless
        ' columns and join are added too.
        Dim I As Integer
        Dim CurrentID As Integer
        Dim MotorFunctionObj As TMotorFunction
        Dim MotorSeriesObj As TMotorSeries
        Dim SeriesIndex As Integer
        Dim ComboBoxID As Integer
        Dim ComboText As String
        Dim SqlSerise As List(Of String)
        Dim SqlWhere As List(Of String)

        ' This value is joined user selection that sql creates sql statements to use joins.
        'for 5.50 Sentence radio selection to change the raw inserted into the temporary arrays added as the value of

        Dim SelectList As List(Of String)
        Dim fromList As List(Of String)
        Dim JoinList As List(Of String)
        Dim WhereList As List(Of String)

        SelectList = New List(Of String)
        fromList = New List(Of String)
        JoinList = New List(Of String)
        WhereList = New List(Of String)

        Try
            SeriesIndex = ComboBoxMotorSeries.SelectedIndex

            MotorFunctionObj = CType(FMotorFunctionList.Item( _
                                        ComboBoxMotorFunction.SelectedIndex), TMotorFunction)

            MotorSeriesObj = CType(MotorFunctionObj.FMotorSeriesList.Item( _
                                        ComboBoxMotorSeries.SelectedIndex), TMotorSeries)

            CurrentID = MotorSeriesObj.MotorSeriesID

            'Sql a sql statement is acquired from each item in the list
            SelectList.Add("SELECT ")

            '      and all as Series ID Display Data Search,
            'The creation of Select, from,Joint of sentence is well added to the list
            ' Overwrite the value
            fromList.Add(" FROM ")

            ' The series code comes from the combos here, not from FCurrentSeriesID.
            WhereList.Add(" WHERE tms.tms_cd = " & CurrentID & " AND ")

            ' Join selection in one column sql sentence to use the value
            ' 3.50.1 is the current value of    ID Selected in Listbox determines the value
            For ComboBoxID = LBound(FMotorSearchArray) To UBound(FMotorSearchArray)
                If InComboBoxRange(ComboBoxID) = False Then
                    Continue For
                End If
                'Radio Button column 20090625
                'switch selection clope to change the column
                'Performed common selection radiobutton      Selection value
                SelectList.Add(FMotorSearchArray(ComboBoxID).MotorSqlSelect + " , ")
                ' One opening parenthesis per criterion, matched by the " ) " appended after its
                ' join in JoinList.
                fromList.Add(" ( ")
                JoinList.Add(FMotorSearchArray(ComboBoxID).SqlFromJoin)
                JoinList.Add(" ) ")
                'ListboxID (CurrentID) Acquired 
                ComboText = FMotorSearchArray(ComboBoxID).ListName.Item(FMotorSearchArray(ComboBoxID).ComboName.SelectedIndex)
                'The where list SQL value from the comboBox is added to the end of the list
                WhereList.Add(GetJoinSqlWhere(ComboBoxID))
                WhereList.Add(" AND ")
            Next

            ' Remove the last one from the sql statement added list
            WhereList.Remove(CStr(WhereList.Count - 1))
            ' Drops the trailing " AND ". With no criterion selected, the only entry is the WHERE
            ' itself, and removing it leaves the query without a series filter.
            WhereList.RemoveAt(WhereList.Count - 1)

            SqlState.AddRange(SelectList)

            Dim msv
            msv = ComboBoxMotorFunction.SelectedItem
            ' The function name, not intProductType, decides whether the brushless columns and
            ' join are added.
            If (msv.ToString.Contains("GV") Or msv.ToString.Contains("KV") Or msv.ToString.Contains("GP")) Then

                SqlState.Add(" mbl.*,")

            End If

            'With brushless add additional column
            SqlState.Add(" mmf_value, tms_name, msb_value, msmg_value, msv.*, mxc_cd, mso_name, mso_n_output, moc_value, ")
            SqlState.Add(" map.map_price AS msv_amp_price, mmp.mmp_price AS msv_motor_price, ")
            SqlState.Add(" mmp.mmp_model AS msv_model_all, map.map_model AS msv_amplifier1, mmp_cd, map_cd ")

            ' Added sql statement from "selection value"
            SqlState.AddRange(fromList)

            If (msv.ToString.Contains("GV") Or msv.ToString.Contains("KV") Or msv.ToString.Contains("GP")) Then

                SqlState.Add(" ( ")

            End If
            ' Five opening parentheses, closed one by one after the function, ext-code,
            ' connect-image, amplifier-price and motor-price joins. The optional one above is
            ' closed after the m_brushless join. Example: two criteria and a brushless function
            ' give 2 + 1 + 5 openings and as many closings.
            SqlState.Add(" ( ")
            SqlState.Add(" ( ")
            SqlState.Add(" ( ")
            SqlState.Add(" ( ")
            SqlState.Add(" ( ")
            SqlState.Add(" (t_motor_series AS tms INNER JOIN t_motor_value AS msv ON tms.tms_cd = msv.msv_tms_cd) ")
            SqlState.Add(" INNER JOIN m_motor_function AS mmf ON mmf.mmf_cd = tms.tms_mmf_cd ")
            SqlState.Add(" ) ")
            SqlState.Add(" INNER JOIN m_ext_code AS mxc ON tms.tms_cd = mxc.mxc_tms_cd ")
            SqlState.Add(" ) ")
            SqlState.Add(" INNER JOIN m_option_connect_image AS moc ON moc.moc_cd = msv.msv_moc_cd ")
            SqlState.Add(" ) ")
            SqlState.Add(" INNER JOIN m_amplifier_price AS map ON msv.msv_map_cd = map.map_cd ")
            SqlState.Add(" ) ")
            SqlState.Add(" INNER JOIN m_motor_price AS mmp ON (msv.msv_cd = mmp.mmp_msv_cd) AND (mxc.mxc_cd = mmp.mmp_mxc_cd) ")
            SqlState.Add(" ) ")

            If (msv.ToString.Contains("GV") Or msv.ToString.Contains("KV") Or msv.ToString.Contains("GP")) Then

                SqlState.Add("  INNER JOIN m_brushless AS mbl ON msv.msv_cd = mbl.mbl_motor_cd ")

                SqlState.Add(" ) ")
            End If

            ' Added sql statement from "join value"
            SqlState.AddRange(JoinList)

            ' add where
            SqlState.AddRange(WhereList)

            ' Orders by output code, motor value and ext code; MotorOutputResult takes the first
            ' row as the default motor.
            SqlState.Add(" ORDER BY msv_mso_cd, msv_cd, mxc_cd ")

        Finally
            SelectList.Clear()

            fromList.Clear()

            JoinList.Clear()

            WhereList.Clear()

        End Try

    End Sub

    ' Paste message texts on the given control
    Public Sub AllPaster(ByVal Query As TADOQuery, ByVal CC As Control)
        ' For a Label, GroupBox, Button or Panel, opens the message query the caller set up, with
        ' class frame_select_power_parts and the control's name. Its Text becomes the first
        ' msg_value, or empty text when none exists. AutoPaster then handles all descendants.
        If TypeOf CC Is Label Or TypeOf CC Is GroupBox Or TypeOf CC Is Button Or TypeOf CC Is Panel Then
            Query.SetAdapter()
            Query.SetParam.SelectCommand.Parameters.Add( _
               "@msg_class", OleDb.OleDbType.VarChar).Value = "frame_select_power_parts"
            Query.SetParam.SelectCommand.Parameters.Add( _
               "@msg_control", OleDb.OleDbType.VarChar).Value = CC.Name
            Query.Open()

            If TypeOf CC Is Label Then
                If Query.DataTable.Rows.Count = 0 Then
                    CC.Text = ""
                Else
                    CC.Text = Query.DataTable.Rows(0)("msg_value")
                End If
            ElseIf TypeOf CC Is GroupBox Then
                If Query.DataTable.Rows.Count = 0 Then
                    CC.Text = ""
                Else
                    CC.Text = Query.DataTable.Rows(0)("msg_value")
                End If
            ElseIf TypeOf CC Is Button Then
                If Query.DataTable.Rows.Count = 0 Then
                    CC.Text = ""
                Else
                    CC.Text = Query.DataTable.Rows(0)("msg_value")
                End If
            ElseIf TypeOf CC Is Panel Then
                If Query.DataTable.Rows.Count = 0 Then
                    CC.Text = ""
                Else
                    CC.Text = Query.DataTable.Rows(0)("msg_value")
                End If
            End If
            Query.DatasetClear()
        End If

        If TypeOf CC Is Control And CC.Controls.Count > 0 Then
            AutoPaster(Query, CC)
        End If
    End Sub

    ' Paste message texts on the child controls
    Public Sub AutoPaster(ByVal Query As TADOQuery, ByVal CC As Control)
        ' Runs the same lookup on each child, and recurses into children that have children of
        ' their own. A Label or GroupBox with no message keeps its designer text.
        Dim I As Integer
        Dim ChildControl As Control

        For I = 0 To CC.Controls.Count - 1
            ChildControl = CC.Controls(I)

            If TypeOf ChildControl Is Label Or TypeOf ChildControl Is GroupBox Or _
               TypeOf ChildControl Is Button Or TypeOf ChildControl Is Panel Then
                Query.SetAdapter()
                Query.SetParam.SelectCommand.Parameters.Add( _
                   "@msg_class", OleDb.OleDbType.VarChar).Value = "frame_select_power_parts"
                Query.SetParam.SelectCommand.Parameters.Add( _
                   "@msg_control", OleDb.OleDbType.VarChar).Value = ChildControl.Name
                Query.Open()

                If TypeOf ChildControl Is Label Then
                    If Query.DataTable.Rows.Count <> 0 Then
                        ChildControl.Text = Query.DataTable.Rows(0)("msg_value")
                    End If
                ElseIf TypeOf ChildControl Is GroupBox Then
                    If Query.DataTable.Rows.Count <> 0 Then
                        ChildControl.Text = Query.DataTable.Rows(0)("msg_value")
                    End If
                ElseIf TypeOf ChildControl Is Button Then
                    If Query.DataTable.Rows.Count = 0 Then
                        CC.Text = ""
                    Else
                        ChildControl.Text = Query.DataTable.Rows(0)("msg_value")
                    End If
                ElseIf TypeOf ChildControl Is Panel Then
                    If Query.DataTable.Rows.Count = 0 Then
                        CC.Text = ""
                    Else
                        ChildControl.Text = Query.DataTable.Rows(0)("msg_value")
                    End If
                End If
                Query.DatasetClear()
            End If

            If TypeOf ChildControl Is Control And ChildControl.Controls.Count > 0 Then
                AutoPaster(Query, ChildControl)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Shows the first search result as the selected motor. It lists every result's first amplifier
    ''' model in the amplifier combo, each entry carrying its TMotor. An empty result clears all
    ''' search lists and the function and series combos through ClearSelectMotor.
    ''' </summary>
    Public Sub MotorOutputResult()
        Dim I As Integer

        If FMotorSelectList.Count = 0 Then
            ClearSelectMotor()
            Exit Sub
        End If

        FCurrentSelectMotor = FMotorSelectList(0)
        StaticTextMotorNumber.Text = FCurrentSelectMotor.Model

        Dim Motor As TMotor = Nothing
        ComboBoxAmpNumber.Items.Clear()
        For I = 0 To FMotorSelectList.Count - 1
            Motor = FMotorSelectList(I)
            ComboBoxAmpNumber.Items.Add(New DictionaryEntry(Motor.Amplifier1, Motor))
        Next
        ComboBoxAmpNumber.DisplayMember = "Key"
        ComboBoxAmpNumber.ValueMember = "Value"
        ' Raises SelectedIndexChanged when the index changes, and its handler sets
        ' FCurrentSelectMotor from the entry, here the first motor again.
        ComboBoxAmpNumber.SelectedIndex = 0

        StaticTextAmpFeature.Text = FCurrentSelectMotor.Amplifier
    End Sub

    ''' <summary>
    ''' Resets every criterion to no choice with an empty list and combo, and empties the function
    ''' and series combos. Both current codes and all filter slots go back to none.
    ''' FMotorFunctionList itself is kept.
    ''' </summary>
    Public Sub ClearSelectMotor()
        Dim I As Integer

        For I = LBound(FMotorSearchArray) To UBound(FMotorSearchArray)
            FMotorSearchArray(I).CurrentSelectID = -1
            FMotorSearchArray(I).ListName.Clear()
            FMotorSearchArray(I).ComboName.Items.Clear()
        Next

        ComboBoxMotorFunction.Items.Clear()
        ComboBoxMotorSeries.Items.Clear()

        FCurrentFunctionID = Nothing
        FCurrentSeriesID = Nothing

        ClearSearchWhere()
    End Sub

    ''' <summary>
    ''' ButtonSearchItem is enabled only in direct-input mode, so that mode returns the motor
    ''' CheckError found. Search mode returns the motor chosen through the amplifier combo. Either
    ''' may be Nothing before a result exists.
    ''' </summary>
    Public Function GetData() As TMotor
        If ButtonSearchItem.Enabled = True Then
            Return FCurrentDirectMotor
        End If
        Return FCurrentSelectMotor
    End Function

    ''' <summary>
    ''' Checks the typed motor and amplifier models against the visible functions. Empty input shows
    ''' a message and returns oeELSE. A matching pair fills the direct list, enables
    ''' ButtonDISelectOption and returns oeNONE. No match returns oeNotFoundMotor, oeNotFoundApm or
    ''' oeIllegalParing.
    ''' </summary>
    Public Function CheckError() As OptionChoice.TSelectOptionError
        Dim AmpModel As String = ""
        Dim Result As OptionChoice.TSelectOptionError
        Dim FromList As List(Of String)
        Dim tempText As String = ""
        Dim MotorList As TMotorList
        Dim MotorModel As String
        Dim ErrorCode As OptionChoice.TSelectOptionError = OptionChoice.TSelectOptionError.oeELSE

        ' Disabled first, so the select button ends up enabled only when a pair is found below.
        ButtonDISelectOption.Enabled = False

        ' The sanitized text is written back, so the box shows exactly what was searched.
        MotorModel = Utility.TUtility.Sanitizing(TextBoxDIMotorModel.Text)
        TextBoxDIMotorModel.Text = MotorModel
        ' An empty motor model shows an OK/Cancel message whose answer is ignored; an empty
        ' amplifier model shows an OK message.
        If MotorModel.Length = 0 Then
            TrMessageDlg.MessageDlgEx(FDIMissingMotor, MessageBoxIcon.Hand, MessageBoxButtons.OKCancel, 0)
            Return ErrorCode
        End If

        AmpModel = Utility.TUtility.Sanitizing(EditDIAmpModel.Text)
        EditDIAmpModel.Text = AmpModel
        If AmpModel.Length = 0 Then
            TrMessageDlg.MessageDlgEx(FDIMissingAmp, MessageBoxIcon.Hand, MessageBoxButtons.OK, 0)
            Return ErrorCode
        End If

        ' oeNONE here is both the success result and the marker that no cause has been found yet
        ' in the checks further down.
        ErrorCode = OptionChoice.TSelectOptionError.oeNONE

        FQuery.DatasetClear()
        FQuery.SQLClear()
        FQuery.SQL = "SELECT "
        ' Brushless products add the m_brushless columns and join and the second amplifier model
        ' as msv_amplifier2, and they accept the typed amplifier in either model column.
        If My.Forms.FormMain.intProductType = BRUSHLESS Then
            FQuery.SQL = "mbl.*, "
        End If
        FQuery.SQL = "mmf_value, tms_name, msv.*, mxc_cd, "
        FQuery.SQL = "map.map_price AS msv_amp_price, mmp.mmp_price AS msv_motor_price, "
        If My.Forms.FormMain.intProductType = BRUSHLESS Then
            FQuery.SQL = "mmp_model AS msv_model_all, map_model AS msv_amplifier1, map_model2 AS msv_amplifier2, mmp_cd, map_cd "
        Else
            FQuery.SQL = "mmp_model AS msv_model_all, map_model AS msv_amplifier1, mmp_cd, map_cd "
        End If
        FQuery.SQL = "FROM "
        If My.Forms.FormMain.intProductType = BRUSHLESS Then
            FQuery.SQL = "("
        End If
        FQuery.SQL = "("
        FQuery.SQL = "(((((t_motor_series AS tms INNER JOIN t_motor_value AS msv ON tms.tms_cd = msv.msv_tms_cd) "
        FQuery.SQL = "INNER JOIN m_motor_function AS mmf ON mmf.mmf_cd = tms.tms_mmf_cd) "
        FQuery.SQL = "INNER JOIN m_ext_code AS mxc ON tms.tms_cd = mxc.mxc_tms_cd) "
        FQuery.SQL = "INNER JOIN m_search_phase AS msp ON msv.msv_msp_cd = msp.msp_cd) "
        FQuery.SQL = "INNER JOIN m_amplifier_price AS map ON msv.msv_map_cd = map.map_cd) "
        FQuery.SQL = "INNER JOIN m_motor_price AS mmp ON (msv.msv_cd = mmp.mmp_msv_cd) AND (mxc.mxc_cd = mmp.mmp_mxc_cd)) "
        If My.Forms.FormMain.intProductType = BRUSHLESS Then
            FQuery.SQL = "INNER JOIN m_brushless AS mbl ON msv.msv_cd = mbl.mbl_motor_cd) "
        End If
        FQuery.SQL = "WHERE mmf_hide=? AND mmp_model =?"
        If My.Forms.FormMain.intProductType = BRUSHLESS Then
            FQuery.SQL = " AND (map_model=? OR "
            FQuery.SQL = "map_model2=?) "
        Else
            FQuery.SQL = " AND map_model=?"
        End If
        FQuery.SetAdapter()
        ' OleDb binds ? placeholders by position, so these Adds must follow the WHERE order:
        ' mmf_hide, mmp_model, map_model, then map_model2 with the same amplifier text for
        ' brushless products.
        FQuery.SetParam.SelectCommand.Parameters.Add( _
           "@mmf_hide", OleDb.OleDbType.TinyInt).Value = 0
        FQuery.SetParam.SelectCommand.Parameters.Add( _
           "@mmp_model", OleDb.OleDbType.VarChar).Value = MotorModel
        FQuery.SetParam.SelectCommand.Parameters.Add( _
           "@map_model", OleDb.OleDbType.VarChar).Value = AmpModel
        If My.Forms.FormMain.intProductType = BRUSHLESS Then
            FQuery.SetParam.SelectCommand.Parameters.Add( _
               "@map_model2", OleDb.OleDbType.VarChar).Value = AmpModel
        End If
        FQuery.Open()

        MotorList = Nothing
        Try
            MotorList = TMotor.GetMotorList(FQuery)
            FQuery.DatasetClear()
            FQuery.SQLClear()

            If MotorList.Count <> 0 Then
                Utility.TUtility.ClearList(Of TMotor)(FMotorDirectList)
                FMotorDirectList.Clear()
                FMotorDirectList.InsertRange(0, MotorList)
                FCurrentDirectMotor = FMotorDirectList(0)
                If My.Forms.FormMain.intProductType <> BRUSHLESS Then
                    StaticTextDIAmpFeature.Text = FCurrentDirectMotor.Amplifier
                End If
                ' Under Option Compare Text this comparison is case-insensitive. A typed amplifier
                ' equal to the second model marks the motor as with cable.
                If AmpModel = FCurrentDirectMotor.Amplifier2 Then
                    FCurrentDirectMotor.IsWithCable = True
                    FCurrentDirectMotor.WithPowerCable.Checked = True
                End If
                ButtonDISelectOption.Enabled = True
                Result = ErrorCode
                Return Result
            End If
        Catch ex As Exception
            ' An exception is shown and then falls through to the cause search below.
            MessageBox.Show(ex.Message(), "UnitFrameSelectPowerparts.vb: FrameSelectPowerParts.CheckError")
        Finally
            If Not IsNothing(MotorList) Then
                MotorList.Clear()
                MotorList = Nothing
            End If
        End Try

        ' Search the reason why no motor was found
        FromList = New List(Of String)
        ' Checks first that the motor model exists, then the amplifier model. When both exist,
        ' the pairing itself is reported.
        Dim Sql As System.Text.StringBuilder
        Dim I, J As Integer
        Try
            ' Shared FROM and WHERE prefix, ending in "AND " so that each lookup appends one model
            ' condition.
            FromList.Add("FROM")
            FromList.Add("(((((t_motor_series AS tms INNER JOIN t_motor_value AS msv ON tms.tms_cd = msv.msv_tms_cd) ")
            FromList.Add("INNER JOIN m_motor_function AS mmf ON mmf.mmf_cd = tms.tms_mmf_cd) ")
            FromList.Add("INNER JOIN m_ext_code AS mxc ON tms.tms_cd = mxc.mxc_tms_cd) ")
            FromList.Add("INNER JOIN m_amplifier_price AS map ON msv.msv_map_cd = map.map_cd) ")
            If My.Forms.FormMain.intProductType = BRUSHLESS Then
                FromList.Add("INNER JOIN m_brushless AS mbl ON msv.msv_cd = mbl.mbl_motor_cd) ")
            End If
            FromList.Add("INNER JOIN m_motor_price AS mmp ON (msv.msv_cd = mmp.mmp_msv_cd) AND (mxc.mxc_cd = mmp.mmp_mxc_cd)) ")
            FromList.Add("WHERE mmf_hide=? AND ")

            ' Motor
            FQuery.DatasetClear()
            FQuery.SQLClear()
            Sql = New System.Text.StringBuilder
            Sql.Append("SELECT mmp_cd ")
            For I = 0 To FromList.Count - 1
                Sql.Append(FromList(I))
            Next
            Sql.Append("mmp_model=?")
            FQuery.SQL = Sql.ToString
            FQuery.SetAdapter()
            FQuery.SetParam.SelectCommand.Parameters.Add( _
               "@mmf_hide", OleDb.OleDbType.TinyInt).Value = 0
            FQuery.SetParam.SelectCommand.Parameters.Add( _
               "@mmp_model", OleDb.OleDbType.VarChar).Value = MotorModel
            FQuery.Open()
            ' No motor row gives oeNotFoundMotor, returned before the amplifier is checked.
            If FQuery.DataTable.Rows.Count = 0 Then
                ErrorCode = OptionChoice.TSelectOptionError.oeNotFoundMotor
            End If
            FQuery.DatasetClear()
            FQuery.SQLClear()
            Sql.Clear()
            If ErrorCode <> OptionChoice.TSelectOptionError.oeNONE Then
                Result = ErrorCode
                Return Result
            End If

            ' Amplifier
            FQuery.DatasetClear()
            FQuery.SQLClear()
            Sql.Append("SELECT map_cd ")
            For J = 0 To FromList.Count - 1
                Sql.Append(FromList(J))
            Next
            ' The amplifier lookup tests map_model alone.
            Sql.Append("map_model=?")
            FQuery.SQL = Sql.ToString
            FQuery.SetAdapter()
            FQuery.SetParam.SelectCommand.Parameters.Add( _
               "@mmf_hide", OleDb.OleDbType.TinyInt).Value = 0
            FQuery.SetParam.SelectCommand.Parameters.Add( _
               "@map_model", OleDb.OleDbType.VarChar).Value = AmpModel
            FQuery.Open()
            If FQuery.DataTable.Rows.Count = 0 Then
                ErrorCode = OptionChoice.TSelectOptionError.oeNotFoundApm
            End If
            FQuery.DatasetClear()
            FQuery.SQLClear()
            Sql.Clear()
            If ErrorCode <> OptionChoice.TSelectOptionError.oeNONE Then
                Result = ErrorCode
                Return Result
            End If
        Catch ex As Exception
            ' After an exception ErrorCode is still oeNONE, so the result becomes oeIllegalParing.
            MessageBox.Show(ex.Message(), "UnitFrameSelectOptionSeries.vb: FrameSelectOptionSeries.CheckError2")
        End Try

        ' Both models exist but never together, so the pairing is reported.
        If ErrorCode = OptionChoice.TSelectOptionError.oeNONE Then ErrorCode = OptionChoice.TSelectOptionError.oeIllegalParing
        Return ErrorCode
    End Function

    ''' <summary>
    ''' True when the criterion has a selected row that also indexes ListName. Every ListName lookup
    ''' by combo index is guarded by it.
    ''' </summary>
    Public Function InComboBoxRange(ByVal MotorID As Integer) As Boolean
        Dim Result As Boolean = False

        If FMotorSearchArray(MotorID).ListName.Count = 0 Then
            Return Result
        End If
        If FMotorSearchArray(MotorID).ComboName.Items.Count = 0 Then
            Return Result
        End If
        If FMotorSearchArray(MotorID).ComboName.SelectedIndex = -1 Then
            Return Result
        End If
        If FMotorSearchArray(MotorID).ComboName.SelectedIndex > FMotorSearchArray(MotorID).ListName.Count - 1 Then
            Return Result
        End If

        Return True
    End Function

    ''' <summary>
    ''' Shows the index of the tab being selected in a message box; there is no Handles clause on
    ''' it.
    ''' </summary>
    Private Sub TabControl1_Selecting(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlCancelEventArgs)
        MsgBox(e.TabPageIndex)
    End Sub

    ''' <summary>
    ''' Handles a user choice in one criterion. It ignores codes that do not parse and a reselection
    ''' of the current code. Otherwise it records the code and resets all filters to this choice
    ''' plus the current gear choice. It then clears the gear list's own filters and rebuilds every
    ''' list, which cascades the other selections.
    ''' </summary>
    Private Sub ComboBoxToUpdate(ByVal ComboBoxID As Integer)
        Dim SelectID As Integer
        Dim saveCursor As Windows.Forms.Cursor

        If InComboBoxRange(ComboBoxID) = False Then
            Exit Sub
        End If

        If Integer.TryParse(FMotorSearchArray(ComboBoxID).ListName.Item( _
                FMotorSearchArray(ComboBoxID).ComboName.SelectedIndex), SelectID) = False Then
            Exit Sub
        End If

        If FMotorSearchArray(ComboBoxID).CurrentSelectID = SelectID Then
            Exit Sub
        End If

        FMotorSearchArray(ComboBoxID).CurrentSelectID = SelectID

        ' Example: choosing phase code 3 leaves 3 in slot 1 of every record but Phase. When a gear
        ' is selected, slot 5 of every record but Gear holds the gear code before the rebuild.
        ClearSearchWhere()
        AddSqlStatementWhere(ComboBoxID)
        AddSqlStatementWhere(FMotorSearchHash.Gear)
        If ComboBoxID = FMotorSearchHash.Gear Then
            ChangeGearSearchWhere()
        End If
        ' The gear record starts the rebuild unfiltered; the Output to Encoder choices reach its
        ' slots during the cascade, before its list is queried.
        ClearGearSearchWhere()

        saveCursor = SleepListBoxMotor()
        Try
            UpdateSearchComboBox()
            If My.Forms.FormMain.intProductType = BRUSHLESS Then
                ' For brushless products, the with-cable controls are enabled only when the
                ' selected motor has a WithPowerCable object.
                If FCurrentSelectMotor.WithPowerCable Is Nothing Then
                    ComboBoxWithPowerCable.Enabled = False
                    LabelWithPowerCable.Enabled = False
                    GroupBoxAmp.Enabled = False
                Else
                    ComboBoxWithPowerCable.Enabled = True
                    LabelWithPowerCable.Enabled = True
                    GroupBoxAmp.Enabled = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message(), "UntiFrameSelectPowerParts.vb: FrameSelectPowerParts.ComboBoxToUpdate")
        Finally
            WakeUpListBoxMotor(saveCursor)
        End Try
    End Sub

    ''' <summary>
    ''' Sets every filter slot of the gear record to 0.
    ''' </summary>
    Private Sub ClearGearSearchWhere()
        Dim GearIndex As Integer = FMotorSearchHash.Gear
        Dim I As Integer

        For I = LBound(FMotorSearchArray(GearIndex).SqlSearchSqlWhere) To UBound(FMotorSearchArray(GearIndex).SqlSearchSqlWhere)
            FMotorSearchArray(GearIndex).SqlSearchSqlWhere(I) = Nothing
        Next
    End Sub

    ''' <summary>
    ''' Sets the slots after the gear index, 6 to 10, to 0 in every record.
    ''' </summary>
    Private Sub ChangeGearSearchWhere()
        Dim StartIndex As Integer = 1 + FMotorSearchHash.Gear
        Dim I, J As Integer

        For I = LBound(FMotorSearchArray) To UBound(FMotorSearchArray)
            For J = StartIndex To UBound(FMotorSearchArray(I).SqlSearchSqlWhere)
                FMotorSearchArray(I).SqlSearchSqlWhere(J) = Nothing
            Next
        Next
    End Sub

    ''' <summary>
    ''' Each criterion combo forwards its index to ComboBoxToUpdate. SelectionChangeCommitted fires
    ''' only for user choices, so code that sets SelectedIndex does not come back here.
    ''' </summary>
    Private Sub ComboBoxOutputChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxOutput.SelectionChangeCommitted
        ComboBoxToUpdate(FMotorSearchHash.Output)
    End Sub

    ''' <summary>
    ''' Hovering shows the combo's current text as a tooltip; the other criterion combos do the
    ''' same.
    ''' </summary>
    Private Sub ComboBoxOutput_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxOutput.MouseHover
        ToolTip1.SetToolTip(ComboBoxOutput, ComboBoxOutput.Text)
    End Sub

    Private Sub ComboBoxPhaseChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxPhase.SelectionChangeCommitted
        ComboBoxToUpdate(FMotorSearchHash.Phase)
    End Sub

    Private Sub ComboBoxPhase_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxPhase.MouseHover
        ToolTip1.SetToolTip(ComboBoxPhase, ComboBoxPhase.Text)
    End Sub

    Private Sub ComboBoxSupplyChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxSupply.SelectionChangeCommitted
        ComboBoxToUpdate(FMotorSearchHash.Supply)
    End Sub

    Private Sub ComboBoxSupply_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxSupply.MouseHover
        ToolTip1.SetToolTip(ComboBoxSupply, ComboBoxSupply.Text)
    End Sub

    Private Sub ComboBoxEncoderChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxEncoder.SelectionChangeCommitted
        ComboBoxToUpdate(FMotorSearchHash.Encoder)
    End Sub

    Private Sub ComboBoxEncoder_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxEncoder.MouseHover
        ToolTip1.SetToolTip(ComboBoxEncoder, ComboBoxEncoder.Text)
    End Sub

    Private Sub ComboBoxBrakeChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxBrake.SelectionChangeCommitted
        ComboBoxToUpdate(FMotorSearchHash.Brake)
    End Sub

    Private Sub ComboBoxBrake_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxBrake.MouseHover
        ToolTip1.SetToolTip(ComboBoxBrake, ComboBoxBrake.Text)
    End Sub

    Private Sub ComboBoxOilSealChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxOilSeal.SelectionChangeCommitted
        ComboBoxToUpdate(FMotorSearchHash.OilSeal)
    End Sub

    Private Sub ComboBoxOilSeal_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxOilSeal.MouseHover
        ToolTip1.SetToolTip(ComboBoxOilSeal, ComboBoxOilSeal.Text)
    End Sub

    Private Sub ComboBoxMotorShaftChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxMotorShaft.SelectionChangeCommitted
        ComboBoxToUpdate(FMotorSearchHash.MotorShaft)
    End Sub

    Private Sub ComboBoxMotorShaft_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxMotorShaft.MouseHover
        ToolTip1.SetToolTip(ComboBoxMotorShaft, ComboBoxMotorShaft.Text)
    End Sub

    Private Sub ComboBoxGearChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxGear.SelectionChangeCommitted
        ComboBoxToUpdate(FMotorSearchHash.Gear)
    End Sub

    Private Sub ComboBoxGear_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxGear.MouseHover
        ToolTip1.SetToolTip(ComboBoxGear, ComboBoxGear.Text)
    End Sub

    Private Sub ComboBoxGearTypeChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxGearType.SelectionChangeCommitted
        ComboBoxToUpdate(FMotorSearchHash.GearType)
    End Sub

    Private Sub ComboBoxGearType_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxGearType.MouseHover
        ToolTip1.SetToolTip(ComboBoxGearType, ComboBoxGearType.Text)
    End Sub

    Private Sub ComboBoxGearRateChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxGearRate.SelectionChangeCommitted
        ComboBoxToUpdate(FMotorSearchHash.GearRate)
    End Sub

    Private Sub ComboBoxGearRate_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxGearRate.MouseHover
        ToolTip1.SetToolTip(ComboBoxGearRate, ComboBoxGearRate.Text)
    End Sub

    Private Sub ComboBoxGearShaftChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxGearShaft.SelectionChangeCommitted
        ComboBoxToUpdate(FMotorSearchHash.GearShaft)
    End Sub

    Private Sub ComboBoxGearShaft_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxGearShaft.MouseHover
        ToolTip1.SetToolTip(ComboBoxGearShaft, ComboBoxGearShaft.Text)
    End Sub

    ''' <summary>
    ''' After a Yes answer, rebuilds the search state from the database and selects the first
    ''' amplifier entry.
    ''' </summary>
    Private Sub ButtonClearClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonClear.Click
        If TrMessageDlg.MessageDlgEx(FClearMessage, MessageBoxIcon.Question, MessageBoxButtons.YesNoCancel, 0) = DialogResult.Yes Then
            ClearSelectMotor()
            ClearFunctionSeries()
            LoadFunctionSeries()
            ComboBoxAmpNumber.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Disposes and removes every TMotorFunction, then switches to search mode. Callers reload the
    ''' functions afterwards.
    ''' </summary>
    Private Sub ClearFunctionSeries()
        Dim MotorFunctionObj As TMotorFunction
        Dim I As Integer

        For I = 0 To FMotorFunctionList.Count - 1
            MotorFunctionObj = CType(FMotorFunctionList.Item(I), TMotorFunction)
            ' Each TMotorFunction is a full control, so Dispose releases its designer controls.
            MotorFunctionObj.Dispose()
        Next
        FMotorFunctionList.Clear()

        ButtonSearchItemClick(Nothing, New System.EventArgs())
    End Sub

    ''' <summary>
    ''' After confirmation, clears the typed models and results, and disables the select button
    ''' until CheckError succeeds again.
    ''' </summary>
    Private Sub ButtonDIClearClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonDIClear.Click
        If TrMessageDlg.MessageDlgEx(FClearMessage, MessageBoxIcon.Question, MessageBoxButtons.YesNoCancel, 0) = DialogResult.Yes Then
            ClearDirectMotor()
            TextBoxDIMotorModel.Select()
            ButtonDISelectOption.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Empties the direct-input results, both model boxes and the amplifier feature text.
    ''' </summary>
    Private Sub ClearDirectMotor()
        Utility.TUtility.ClearList(Of TMotor)(FMotorDirectList)
        TextBoxDIMotorModel.Text = ""
        EditDIAmpModel.Text = ""
        StaticTextDIAmpFeature.Text = ""
    End Sub

    ''' <summary>
    ''' A changed gear rate voids the last check, so CheckError must run again before selecting.
    ''' </summary>
    Private Sub ComboBoxDIGearRate_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxDIGearRate.SelectionChangeCommitted
        ButtonDISelectOption.Enabled = False
    End Sub

    ''' <summary>
    ''' Each amplifier entry carries its TMotor as Value, so picking an amplifier picks that motor.
    ''' </summary>
    Private Sub ComboBoxAmpNumber_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxAmpNumber.SelectedIndexChanged
        Dim AmpEntry As DictionaryEntry

        AmpEntry = CType(ComboBoxAmpNumber.SelectedItem, DictionaryEntry)
        FCurrentSelectMotor = CType(AmpEntry.Value, TMotor)
        StaticTextAmpFeature.Text = FCurrentSelectMotor.Amplifier
    End Sub

    ''' <summary>
    ''' Appends an empty entry, then the first column of every row of the given table ordered by
    ''' Orderby, using FormMain's connection. The column, table and order names are inserted into
    ''' the statement as text.
    ''' </summary>
    Public Sub LoadMaster(ByVal Master As List(Of String), ByVal sSelect As String, ByVal From As String, ByVal Orderby As String)
        Dim I As Integer

        Master.Add("")

        Dim Connection As OleDb.OleDbConnection = New OleDb.OleDbConnection
        Connection = My.Forms.FormMain.ADOConnection

        Dim MasterQuery As TADOQuery = New TADOQuery(Connection)
        MasterQuery.DatasetClear()
        MasterQuery.SQLClear()
        With MasterQuery
            .SQL = "SELECT " & sSelect & " FROM " & From & " ORDER BY " & Orderby
        End With
        MasterQuery.SetAdapter()
        MasterQuery.Open()

        For I = 0 To MasterQuery.DataTable.Rows.Count - 1
            Master.Add(MasterQuery.DataTable.Rows(I)(0))
        Next

        MasterQuery.DatasetClear()
        MasterQuery.SQLClear()
    End Sub

    ''' <summary>
    ''' Rebuilds only when the choice differs from the current motor's IsWithCable state, where
    ''' index 1 means with cable. The rebuild applies or drops the msv_amplifier2 filter and then
    ''' runs ChangeComboBoxWithPowerCable.
    ''' </summary>
    Private Sub ComboBoxWithPowerCable_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxWithPowerCable.SelectionChangeCommitted
        If Not FCurrentSelectMotor.IsWithCable And ComboBoxWithPowerCable.SelectedIndex = 0 Then
            Exit Sub
        End If
        If FCurrentSelectMotor.IsWithCable And ComboBoxWithPowerCable.SelectedIndex = 1 Then
            Exit Sub
        End If

        ClearSearchWhere()
        UpdateSearchComboBox()
    End Sub

    ''' <summary>
    ''' Picks the current motor's first or second amplifier model by the with-cable combo and
    ''' records the choice in IsWithCable. It reads the matching price from m_amplifier_price and
    ''' replaces the amplifier combo with that single entry. Returns when no motor is selected.
    ''' </summary>
    Private Sub ChangeComboBoxWithPowerCable()
        If FCurrentSelectMotor Is Nothing Then
            Exit Sub
        End If

        Dim AmpModel As String
        Dim AmpPrice As String = ""
        AmpModel = ""
        Dim ModelColumn, PriceColumn As String

        If ComboBoxWithPowerCable.SelectedIndex = 0 Then
            AmpModel = FCurrentSelectMotor.Amplifier1
            FCurrentSelectMotor.IsWithCable = False
            ModelColumn = "map_model"
            PriceColumn = "map_price"
        Else
            AmpModel = FCurrentSelectMotor.Amplifier2
            FCurrentSelectMotor.IsWithCable = True
            ModelColumn = "map_model2"
            PriceColumn = "map_price2"
        End If

        FQuery.DatasetClear()
        FQuery.SQLClear()
        ' ModelColumn is one of two fixed names, and the model is bound as a parameter.
        FQuery.SQL = "SELECT * FROM m_amplifier_price WHERE  " & ModelColumn & "=? order by map_cd"
        FQuery.SetAdapter()
        FQuery.SetParam.SelectCommand.Parameters.Add( _
           "@" & ModelColumn, OleDb.OleDbType.VarChar).Value = AmpModel
        FQuery.Open()

        ' The first matching row must exist, or Rows(0) throws.
        AmpPrice = FQuery.DataTable.Rows(0)(PriceColumn)
        FQuery.DatasetClear()
        FQuery.SQLClear()

        ComboBoxAmpNumber.Items.Clear()
        If ComboBoxWithPowerCable.SelectedIndex = 0 Then
            ComboBoxAmpNumber.Items.Add(New DictionaryEntry(FCurrentSelectMotor.Amplifier1, FCurrentSelectMotor))
        Else
            ComboBoxAmpNumber.Items.Add(New DictionaryEntry(FCurrentSelectMotor.Amplifier2, FCurrentSelectMotor))
        End If
        ComboBoxAmpNumber.SelectedIndex = 0
    End Sub
End Class
