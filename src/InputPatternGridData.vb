' Holds the cell data behind the drive-pattern input grids and keeps each row's columns consistent
' when one value is edited. Each grid owns 101 TRowData rows made of TCellData cells. Every cell
' stores a real value and a display value and converts between them through the measure manager;
' calculations and the XML save work on the real values. User edits go through SetDisplayValue,
' which routes by column to handlers that run the calculation scripts loaded by InitCalcScript
' into the shared FCalcScript, then carry the change down the later rows. The speed grid and the
' position grid convert into each other through GetPath and SetPath, each producing the path
' element type the other consumes, while the external-force classes keep a parallel Boolean flag
' per row with row operations of the same names.
Option Compare Text

''' <summary>
''' Serves as an outer scope for the grid types; its shared FCalcScript is the state every grid
''' instance reads.
''' </summary>
Public Class InputPatternGridData

    ''' <summary>
    ''' State of a position-grid row: prMOVING when its position differs from the row above,
    ''' prSTOPING when it is equal. SetPosition and RecalcPositionRowDataState set it, and new rows
    ''' start as prSTOPING.
    ''' </summary>
    Public Enum TPositionRowDataState As Integer
        prMOVING = 0
        prSTOPING = 1
    End Enum


    ''' <summary>
    ''' Used as an upper bound, not a length: arrays declared with it have 101 slots, 0 to 100.
    ''' GetRowCount returns 100, so loops up to GetRowCount() - 1 stop at row 99, while loops up to
    ''' UBound reach row 100.
    ''' </summary>
    Public Const DATA_ROW_COUNT As Integer = 100 'Reserved Count
    ''' <summary>
    ''' Column positions within a row; they assume LoadMeasure delivers the columns in this order.
    ''' The position grid uses column 4 for position and columns 5 and 6 for acceleration and
    ''' deceleration times, and the speed grid stores its distance in column 4.
    ''' </summary>
    Private Const IDX_ELAPSED_TIME As Integer = 0
    Private Const IDX_TIME_INTERVAL As Integer = 1
    Private Const IDX_FREQUENCY As Integer = 2
    Private Const IDX_SPEED As Integer = 3

    Protected FRowDataList(DATA_ROW_COUNT) As TRowData

    ''' <summary>
    ''' Calculation scripts keyed by name and shared by every grid instance. InitCalcScript must
    ''' fill it before any edit handler runs: CalcFrequency and SetFrequency index it directly and
    ''' throw KeyNotFoundException on a missing key, while CalcScript falls back to an empty string.
    ''' </summary>
    Public Shared FCalcScript As Dictionary(Of String, String)

    Private TCheckCopyValues() As Boolean
    Private EConvertGridDataError As System.Exception

    ''' <summary>
    ''' Replaces FCalcScript with a new dictionary and loads one script per name from
    ''' m_drive_pattern, reusing a single parameterised query. Each name needs at least one matching
    ''' row, because Rows(0) is read without a count check, and only the first row's mdp_value is
    ''' kept.
    ''' </summary>
    Public Shared Sub InitCalcScript(ByVal Query As TADOQuery)
        Const SCRIPT_ELAPSED_TIME As String = "SetElapsedTime"
        Const SCRIPT_TIME_INTERVAL As String = "SetTimeInterval"
        Const SCRIPT_STRAIGHT_CHANGE_POSITION As String = "StraightChangePosition"
        Const SCRIPT_ROLLING_CHANGE_POSITION As String = "RollingChangePosition"
        Const SCRIPT_FREQUENCY As String = "SetFrequency"
        Const SCRIPT_SPEED As String = "SetSpeed"
        Const SCRIPT_STRAIGHT_UPDATE_SPEED As String = "StraightUpdateSpeed"
        Const SCRIPT_ROLLING_UPDATE_SPEED As String = "RollingUpdateSpeed"
        Const SCRIPT_STRAIGHT_SPEED_GRID_ACCEL As String = "StraightSpeedGridAcceleration"
        Const SCRIPT_ROLLING_SPEED_GRID_ACCEL As String = "RollingSpeedGridAcceleration"
        Const SCRIPT_STRAIGHT_POSITION_GRID_ACCEL As String = "StraightPositionGridAcceleration"
        Const SCRIPT_ROLLING_POSITION_GRID_ACCEL As String = "RollingPositionGridAcceleration"


        If FCalcScript IsNot Nothing Then
            FCalcScript = Nothing
        End If
        FCalcScript = New Dictionary(Of String, String)

        Dim L As New List(Of String)

        Try
            With L
                .Add(SCRIPT_ELAPSED_TIME)
                .Add(SCRIPT_TIME_INTERVAL)
                .Add(SCRIPT_STRAIGHT_CHANGE_POSITION)
                .Add(SCRIPT_ROLLING_CHANGE_POSITION)
                .Add(SCRIPT_FREQUENCY)
                .Add(SCRIPT_SPEED)
                .Add(SCRIPT_STRAIGHT_UPDATE_SPEED)
                .Add(SCRIPT_ROLLING_UPDATE_SPEED)
                .Add(SCRIPT_STRAIGHT_SPEED_GRID_ACCEL)
                .Add(SCRIPT_ROLLING_SPEED_GRID_ACCEL)
                .Add(SCRIPT_STRAIGHT_POSITION_GRID_ACCEL)
                .Add(SCRIPT_ROLLING_POSITION_GRID_ACCEL)

            End With

            ' The SQL text is set once. Inside the loop, SetAdapter runs before each parameter is
            ' added and DatasetClear runs after each read, so each name is queried on its own.
            Query.DatasetClear()
            Query.SQLClear()
            Query.SQL = "select mdp_value from m_drive_pattern where mdp_class=?"

            For i As Integer = 0 To L.Count - 1
                Dim MDP_Class As String = L(i)
                With Query
                    .SetAdapter()
                    .SetParam.SelectCommand.Parameters.Add("@mdp_class", OleDb.OleDbType.VarChar).Value = MDP_Class
                    .Open()
                    .DataTable.Rows(0).BeginEdit()
                    ' Uses indexer assignment, so a name loaded twice overwrites the earlier
                    ' script instead of throwing.
                    FCalcScript(MDP_Class) = .DataTable.Rows(0)("mdp_value").ToString()
                    .DataTable.Rows(0).EndEdit()
                    .DatasetClear()
                End With

            Next
        Finally
            L = Nothing
        End Try
    End Sub

#Region "TRowData"
    ''' <summary>
    ''' Snapshot of one cell, used by copy and paste. It keeps the real value, so pasting into a row
    ''' with a different display measure still converts correctly, plus the edit flag.
    ''' </summary>
    Public Class TCellValueState
        Private _Value As Double
        Private _Edit As Boolean
        Public Property Value() As Double
            Get
                Return _Value
            End Get
            Set(ByVal Value As Double)
                _Value = Value
            End Set
        End Property

        Public Property [Edit]() As Boolean
            Get
                Return _Edit
            End Get
            Set(ByVal Value As Boolean)
                _Edit = Value
            End Set
        End Property
    End Class
    ''' <summary>
    ''' Path element produced by the speed grid's GetPath and consumed by the position grid's
    ''' SetPath. It carries the total time, the end position in Angel, and the acceleration and
    ''' deceleration times.
    ''' </summary>
    Public Class TSpeedGridPath
        Public TimeInterval As Double = 0
        Public Angel As Double = 0
        Public Acceleration As Double = 0
        Public Deceleration As Double = 0

    End Class
    ''' <summary>
    ''' Path element produced by the position grid's GetPath and consumed by the speed grid's
    ''' SetPath. It carries one interval and the speed reached at its end.
    ''' </summary>
    Public Class TPositionGridPath
        Public TimeInterval As Double
        Public Speed As Double
    End Class

    ''' <summary>
    ''' Valid selection indexes, 0 to 99, used by TSelectRowSet and by the row loops of copy, insert
    ''' and delete. The bounds are shared mutable fields, so changing them affects every grid.
    ''' </summary>
    Public Structure TSelectRowRange
        Public Shared Low As Integer = 0
        Public Shared High As Integer = 99
    End Structure
    Public Class TValueArray
        Inherits List(Of TCellValueState)
    End Class
    Public Class TCopyValues
        Inherits List(Of TValueArray)
    End Class
    ''' <summary>
    ''' Selected rows as a list of indexes. In the TInputPatternGridData copy, insert and delete
    ''' methods, entry k stands for data row k + 1; TExternalForceColData uses entry k for cell k.
    ''' </summary>
    Public Class TSelectRowSet
        Inherits List(Of Integer)

        Public WriteOnly Property SetRow() As Integer
            Set(ByVal Value As Integer)

                ' Adds only in-range values that are not yet present, so a duplicate is ignored.
                ' When nothing is added, AddCheck keeps its previous value.
                If (Value >= TSelectRowRange.Low AndAlso Value <= TSelectRowRange.High) AndAlso IndexOf(Value) = -1 Then
                    Add(Value)
                    _AddCheck = True
                End If

            End Set
        End Property

        Public WriteOnly Property RemoveFirst() As Integer
            Set(ByVal Value As Integer)

                ' The test passes for any value not stored at list position 0, including values
                ' not in the set. For such a value Remove does nothing, yet AddCheck still becomes
                ' False. The element at position 0 is never removed by this property.
                If (Value >= TSelectRowRange.Low AndAlso Value <= TSelectRowRange.High) AndAlso IndexOf(Value) <> 0 Then
                    Remove(Value)
                    _AddCheck = False
                End If

            End Set
        End Property

        Public WriteOnly Property RemoveLast() As Integer
            Set(ByVal Value As Integer)

                ' Same test and effect as RemoveFirst.
                If (Value >= TSelectRowRange.Low AndAlso Value <= TSelectRowRange.High) AndAlso IndexOf(Value) <> 0 Then
                    Remove(Value)
                    _AddCheck = False
                End If

            End Set
        End Property

        ''' <summary>
        ''' True after the last change made through SetRow, False after one made through RemoveFirst
        ''' or RemoveLast. Direct List calls leave it unchanged.
        ''' </summary>
        Public ReadOnly Property AddCheck() As Boolean
            Get
                Return _AddCheck
            End Get
        End Property

        Private _AddCheck As Boolean = False
    End Class

#Region "TRowData"
    ''' <summary>
    ''' One grid row: a TCellData per column, the row's own copies of the column measure lists and,
    ''' for the position grid, its moving or stopping state.
    ''' </summary>
    Public Class TRowData
        Implements ICloneable

        Protected FState As InputPatternGridData.TPositionRowDataState
        Protected FList As List(Of InputPatternGridData.TCellData)
        Protected FManager As Measure.TMeasureManager
        Protected FDisplayMeasureList As List(Of Measure.TMeasure)
        Protected FRealMeasureList As List(Of Measure.TMeasure)

#Region "Clone"
        ''' <summary>
        ''' MemberwiseClone is shallow, so the clone shares FList and the measure lists; changing a
        ''' cell through one changes it in the other.
        ''' </summary>
        Public Function Clone() As Object Implements System.ICloneable.Clone
            Return MemberwiseClone()
        End Function
#End Region

        ''' <summary>
        ''' Builds Count cells from the first Count entries of both lists, so Count must not exceed
        ''' either length. The lists are copied into new ones, so SetDisplayMeasure on this row
        ''' leaves the caller's lists untouched.
        ''' </summary>
        Public Sub New(ByVal Manager As Measure.TMeasureManager, ByVal Count As Integer, ByVal DisplayMeasureList As List(Of Measure.TMeasure), ByVal RealMeasureList As List(Of Measure.TMeasure))
            FState = Nothing
            FState = TPositionRowDataState.prSTOPING

            FManager = Manager

            FDisplayMeasureList = New List(Of Measure.TMeasure)
            FDisplayMeasureList.InsertRange(0, DisplayMeasureList)

            FRealMeasureList = New List(Of Measure.TMeasure)
            FRealMeasureList.InsertRange(0, RealMeasureList)

            FList = New List(Of InputPatternGridData.TCellData)

            For i As Integer = 0 To Count - 1
                Dim DisplayMeasure As Measure.TMeasure = DisplayMeasureList(i)
                Dim RealMeasure As Measure.TMeasure = RealMeasureList(i)

                FList.Add(New InputPatternGridData.TCellData(Manager, DisplayMeasure, RealMeasure))

            Next

        End Sub

        ''' <summary>
        ''' Looks up a column by index; an index at or past Count() throws
        ''' ArgumentOutOfRangeException.
        ''' </summary>
        Public Function [Get_](ByVal Index As Integer) As InputPatternGridData.TCellData
            Return FList(Index)
        End Function

        Public Property State() As TPositionRowDataState
            Get
                Return FState
            End Get
            Set(ByVal Value As TPositionRowDataState)
                FState = Value
            End Set
        End Property

        ''' <summary>
        ''' Updates the cell, which recomputes its display value from the unchanged real value, and
        ''' updates the matching entry of the row's own measure list.
        ''' </summary>
        Public Sub SetDisplayMeasure(ByVal Col As Integer, ByVal DisplayMeasure As Measure.TMeasure)
            Dim Cell As InputPatternGridData.TCellData = FList(Col)
            Cell.SetDisplayMeasure(DisplayMeasure)

            FDisplayMeasureList(Col) = DisplayMeasure

        End Sub

        Public Sub SetEdit(ByVal Edit As Boolean)
            For i As Integer = 0 To FList.Count - 1
                Dim Cell As InputPatternGridData.TCellData = FList(i)
                Cell.Edit = Edit


            Next
        End Sub

        ''' <summary>
        ''' Assigning Nothing gives the Double 0. That value passes through the display setter, so
        ''' the real value is recomputed from it as well; the edit flag is cleared.
        ''' </summary>
        Public Sub ClearValue()

            For i As Integer = 0 To FList.Count - 1
                Dim Cell As InputPatternGridData.TCellData = FList(i)
                Cell.DisplayValue = Nothing
                Cell.Edit = False
            Next
        End Sub

        ''' <summary>
        ''' Captures real values and edit flags in column order. Real values are used so that Paste
        ''' converts them into the target row's display measures.
        ''' </summary>
        Public Function Copy() As InputPatternGridData.TValueArray
            Dim ValueArray As New InputPatternGridData.TValueArray

            For i As Integer = 0 To FList.Count - 1
                Dim Cell As InputPatternGridData.TCellData = FList(i)
                ValueArray.Add(New TCellValueState)
                ValueArray(i).Value = Cell.RealValue
                ValueArray(i).Edit = Cell.Edit
            Next
            Copy = ValueArray
        End Function

        ''' <summary>
        ''' Writes one cell per array item in column order. An array longer than the row throws, a
        ''' shorter one leaves the trailing cells unchanged, and an empty one changes nothing;
        ''' PasteRows relies on that for the empty array CopyRows appends.
        ''' </summary>
        Public Sub Paste(ByVal ValueArray As InputPatternGridData.TValueArray)
            For i As Integer = 0 To ValueArray.Count - 1
                Dim Cell As InputPatternGridData.TCellData = FList(i)
                Cell.RealValue = ValueArray(i).Value
                Cell.Edit = ValueArray(i).Edit

            Next
        End Sub

        Public Function Count() As Integer
            Return FList.Count
        End Function

        ''' <summary>
        ''' Appends one row element holding one cell-value element per column, each containing the
        ''' real value as text from the implicit Double-to-String conversion. Doc is dereferenced,
        ''' so callers must pass it even though it is Optional.
        ''' </summary>
        Public Sub SaveStatus(ByVal Node As System.Xml.XmlNode, Optional ByVal Doc As System.Xml.XmlDocument = Nothing)
            Dim E As System.Xml.XmlElement = Doc.CreateElement(XML_CONST.XML_PATTERN_GRID_ROW)
            Dim N As System.Xml.XmlNode = Node.AppendChild(E)

            For i As Integer = 0 To Count() - 1
                Dim C As InputPatternGridData.TCellData = [Get_](i)
                Dim CE As System.Xml.XmlElement = Doc.CreateElement(XML_CONST.XML_PATTERN_GRID_CELL_VALUE)
                Dim CN As System.Xml.XmlNode = N.AppendChild(CE)
                Dim T As System.Xml.XmlText = Doc.CreateTextNode(C.RealValue)
                CN.AppendChild(T)
            Next

        End Sub

        ''' <summary>
        ''' Reads cell values back in column order. Any child whose name is not the cell-value
        ''' element aborts with the load exception. Children beyond the column count are only
        ''' name-checked.
        ''' </summary>
        Public Sub SetStatus(ByVal Node As System.Xml.XmlNode)

            Dim NL As System.Xml.XmlNodeList = Node.ChildNodes

            For i As Integer = 0 To NL.Count - 1
                Dim N1 As System.Xml.XmlNode = NL.Item(i)

                If N1.Name <> XML_CONST.XML_PATTERN_GRID_CELL_VALUE Then
                    Throw New Exception(XML_CONST.XML_LOAD_EXCEPTION_MESSAGE)
                End If
                If (i < FList.Count) Then
                    Dim C As InputPatternGridData.TCellData = [Get_](i)
                    ' The text is converted to Double for this test. A zero sets the cell to 0 and
                    ' clears its edit flag. A non-zero value is parsed with StrToFloat and leaves
                    ' the edit flag as it was; for example "2.5" sets RealValue to 2.5.
                    If N1.InnerText <> 0.0# Then
                        C.RealValue = Utility.TFormater.Input.StrToFloat(N1.InnerText)
                    Else
                        C.RealValue = 0.0#
                        C.[Edit] = False
                    End If
                End If
            Next
        End Sub

    End Class
#End Region
    ''' <summary>
    ''' Stores one quantity in two units: the real value in the column's base measure, which
    ''' calculations use, and the display value in the user's chosen measure. Setting either one
    ''' recomputes the other through FManager.Convert, so both always describe the same quantity.
    ''' </summary>
    Public Class TCellData

        Private FManager As Measure.TMeasureManager
        Private FDisplayMeasure As Measure.TMeasure
        Private FRealMeasure As Measure.TMeasure
        Private FDisplayValue As Double
        Private FRealValue As Double
        Private FEdit As Boolean

        Public Property DisplayValue() As Double
            Get
                Return FDisplayValue
            End Get
            Set(ByVal Value As Double)
                SetDisplayValue(Value)
            End Set
        End Property


        Public Property [Edit]() As Boolean
            Get
                Return FEdit
            End Get
            Set(ByVal Value As Boolean)
                FEdit = Value
            End Set
        End Property


        Public Sub New(ByVal Manager As Measure.TMeasureManager, ByVal DisplayMeasure As Measure.TMeasure, ByVal RealMeasure As Measure.TMeasure)
            FManager = Manager
            FDisplayMeasure = DisplayMeasure
            FRealMeasure = RealMeasure
            FEdit = False
        End Sub

        Public Property RealValue() As Double
            Get
                Return FRealValue
            End Get
            Set(ByVal Value As Double)
                SetRealValue(Value)
            End Set
        End Property

        ''' <summary>
        ''' The display value is the source here, and the real value is converted from it.
        ''' </summary>
        Private Sub SetDisplayValue(ByVal DisplayValue As Double)
            FDisplayValue = DisplayValue
            FRealValue = FManager.Convert(FDisplayMeasure.ID, FRealMeasure.ID, FDisplayValue)

        End Sub


        ''' <summary>
        ''' The real value is the source, as used by code that computes values; the grid then shows
        ''' the converted display value.
        ''' </summary>
        Public Sub SetRealValue(ByVal RealValue As Double)
            FRealValue = RealValue
            FDisplayValue = FManager.Convert(FRealMeasure.ID, FDisplayMeasure.ID, FRealValue)
        End Sub

        ''' <summary>
        ''' Keeps the real value and re-expresses it in the new measure, so a unit change never
        ''' alters the stored data.
        ''' </summary>
        Public Sub SetDisplayMeasure(ByVal DisplayMeasure As Measure.TMeasure)
            FDisplayMeasure = DisplayMeasure
            FDisplayValue = FManager.Convert(FRealMeasure.ID, FDisplayMeasure.ID, FRealValue)
        End Sub

    End Class

#End Region


#Region "TInputPatternGridData"
    ''' <summary>
    ''' Common base for both grids. It holds 101 rows, the column measures and the copy buffer, and
    ''' implements the time columns, where elapsed time and time interval recompute each other
    ''' through scripts and ripple down the rows. Rows take their column count from FRealMeasureList
    ''' when they are created, so LoadMeasure must run before Initialize for rows to have cells.
    ''' Calculations that read FCarryValue need UpdateCarryValue first.
    ''' </summary>
    Public MustInherit Class TInputPatternGridData
        ''' <summary>
        ''' Set by UpdateCarryValue. Its V is passed to the speed and frequency scripts and to
        ''' CalcPosition, so those paths need it set beforehand.
        ''' </summary>
        Protected FCarryValue As CarryValue.TRollingCarryValue

        Protected FManager As Measure.TMeasureManager
        Protected FDisplayMeasureList As List(Of Measure.TMeasure)
        Protected FRealMeasureList As List(Of Measure.TMeasure)
        Protected FRowDataList(DATA_ROW_COUNT) As TRowData

        ''' <summary>
        ''' Copy buffer filled by CopyRows: one TValueArray per copied row, followed by one empty
        ''' array.
        ''' </summary>
        Protected FCopyValues As TCopyValues


        Protected FGrid As System.Windows.Forms.DataGridView
        ''' <summary>
        ''' One flag per display column, set True by SetDisplayMeasure when that column's unit
        ''' changes. ReDim to the column count leaves one spare slot.
        ''' </summary>
        Public ChangeMeasureFlagList() As Boolean

        ''' <summary>
        ''' The manager comes from TMeasureManager.GetInstance. The measure lists start empty and
        ''' are filled by LoadMeasure.
        ''' </summary>
        Public Sub New(ByVal Query As TADOQuery, ByVal Grid As System.Windows.Forms.DataGridView)
            FManager = Measure.TMeasureManager.GetInstance(Query)
            FDisplayMeasureList = New List(Of Measure.TMeasure)
            FRealMeasureList = New List(Of Measure.TMeasure)

            FGrid = Grid

            For i As Integer = 0 To LBound(FRowDataList)
                FRowDataList(i) = GetNewRow()
            Next
        End Sub

        Public MustOverride Function GetIntervalTorque(ByVal RotorInertia As Double, ByVal Motor As TMotor) As List(Of Object)

        Public MustOverride Function GetChartPointList() As UnitChartDraw.TChartPointList

        Public MustOverride Function GetPath() As List(Of Object)

        Public MustOverride Sub SetPath(ByVal PathList As List(Of Object))

        Public MustOverride Sub Recalc()

        ''' <summary>
        ''' Throws if Row is outside 0 to 100 or Col is outside the row's columns.
        ''' </summary>
        Public Function GetCellData(ByVal Row As Integer, ByVal Col As Integer) As TCellData
            Dim CellData As TCellData

            CellData = GetRowData(Row).Get_(Col)
            GetCellData = CellData
        End Function

        Public Function GetDisplayMeasure(ByVal Col As Integer) As Measure.TMeasure
            Return FDisplayMeasureList(Col)
        End Function

        Public Function GetRealMeasure(ByVal Index As Integer) As Measure.TMeasure
            Return FRealMeasureList(Index)
        End Function

        Public Function GetColCount() As Integer
            Return FRealMeasureList.Count
        End Function

        ''' <summary>
        ''' Each new row copies the current measure lists, so rows built before LoadMeasure have no
        ''' cells.
        ''' </summary>
        Public Function GetNewRow() As TRowData
            Return New TRowData( _
                                FManager, _
                                GetColCount(), _
                                FDisplayMeasureList, _
                                FRealMeasureList _
              )

        End Function

        Public Function GetRowCount() As Integer
            Return DATA_ROW_COUNT
        End Function

        Public Function GetRowData(ByVal Row As Integer) As TRowData
            Return FRowDataList(Row)
        End Function

        Public Function GetSpeedRowIndex() As Integer
            Return IDX_SPEED
        End Function


        Public Function GetTimeIntervalRowIndex() As Integer
            Return IDX_TIME_INTERVAL
        End Function

        ''' <summary>
        ''' Resets every column to its class's user measure and rebuilds all 101 rows, dropping
        ''' their values. ChangeMeasureFlagList is recreated with every flag False.
        ''' </summary>
        Public Sub Initialize()

            'Set Dispaly Measure
            FDisplayMeasureList.Clear()
            For i As Integer = 0 To FRealMeasureList.Count - 1
                Dim RealMeasure As Measure.TMeasure = FRealMeasureList(i)
                FDisplayMeasureList.Add(RealMeasure.MeasureClass.UserMeasure)
            Next

            'Change Measure flag 
            ReDim ChangeMeasureFlagList(0)
            ReDim ChangeMeasureFlagList(FDisplayMeasureList.Count)

            ' Clear
            For row As Integer = 0 To UBound(FRowDataList)
                Dim RowData As TRowData = FRowDataList(row)
                RowData = Nothing
                FRowDataList(row) = GetNewRow()
            Next

        End Sub

        Public Function HasCopyRowData() As Boolean

            If FCopyValues Is Nothing OrElse FCopyValues.Count = 0 Then
                Return False
            Else
                Return True
            End If

        End Function

        Public Sub InsertRows(ByVal Rows As TSelectRowSet)
            Dim Low As Integer = TSelectRowRange.Low
            Dim High As Integer = TSelectRowRange.High

            ' High ends up as the smallest selected entry and Low as the largest, so Count is the
            ' span from first to last entry, gaps included.
            For R As Integer = TSelectRowRange.Low To TSelectRowRange.High
                If Rows.Contains(R) Then
                    If R < High Then
                        High = R
                    End If
                    If R > Low Then
                        Low = R
                    End If
                End If
            Next

            Dim Count As Integer = Low - High + 1

            ' Copies run from the bottom up, so no source row is overwritten before it is read.
            ' Example: entries {3, 4} give Count 2. Rows 100 down to 5 take rows 98 down to 3,
            ' which moves old rows 4 and 5 to 6 and 7. The next loop then clears rows 4 and 5, the
            ' data rows of the selection.
            For R As Integer = UBound(FRowDataList) To Low + 1 Step -1

                FRowDataList(R).Paste(FRowDataList(R - Count).Copy())
            Next

            For R As Integer = High + 1 To Low + 1
                FRowDataList(R).ClearValue()
            Next

        End Sub

        ''' <summary>
        ''' Defines the columns. Each message row for control Key, in msg_cd order, holds a measure
        ''' ID; that measure becomes the column's real measure, and its class's user measure becomes
        ''' the display measure. The lists are appended to, so a second call adds the columns again.
        ''' </summary>
        Public Sub LoadMeasure(ByVal Query As TADOQuery, ByVal Key As String)
            Query.DatasetClear()
            Query.SQLClear()
            Query.SQL = "select msg_value from s_message "

            Query.SQL = "where msg_class=? and msg_control=? order by msg_cd"


            With Query
                .SetAdapter()

                .SetParam.SelectCommand.Parameters.Add("@msg_class", OleDb.OleDbType.VarChar).Value = "frame_input_pattern"

                .SetParam.SelectCommand.Parameters.Add("@msg_control", OleDb.OleDbType.VarChar).Value = Key

                .Open()

                For i As Integer = 0 To Query.DataTable.Rows.Count - 1
                    Dim MeasureID As Integer
                    Dim Measure As Measure.TMeasure

                    ' msg_value is converted implicitly to Integer.
                    MeasureID = Query.DataTable.Rows(i)("msg_value")
                    Measure = FManager.GetMeasure(MeasureID)
                    FRealMeasureList.Add(Measure)
                    FDisplayMeasureList.Add(Measure.MeasureClass.UserMeasure)
                Next
            End With
            ReDim ChangeMeasureFlagList(0)
            ReDim ChangeMeasureFlagList(FDisplayMeasureList.Count)
            Query.DatasetClear()
            Query.SQLClear()
        End Sub

        ''' <summary>
        ''' Row is a data row index. With n copied rows the buffer holds n + 1 arrays, so Count is n
        ''' - 1, and entries Row - 1 to Row + n - 2 open data rows Row to Row + n - 1. Example: two
        ''' copied rows pasted at Row 5 give Count 1. Entries {4, 5} open rows 5 and 6, the copied
        ''' rows are pasted there, and the trailing empty array pastes nothing into row 7.
        ''' </summary>
        Public Overridable Sub PasteRows(ByVal Row As Integer)

            If HasCopyRowData() = False Then
                Return
            End If

            Dim CrntRow As Integer
            Dim EndRow As Integer
            Dim Count As Integer
            If FCopyValues.Count <= 2 Then
                Count = 0
            Else
                Count = FCopyValues.Count - 2
            End If
            CrntRow = Row - 1
            EndRow = CrntRow + Count
            Dim Rows As New TSelectRowSet
            For i As Integer = CrntRow To EndRow
                Rows.Add(i)
            Next
            InsertRows(Rows)

            CrntRow += 1
            For R As Integer = 0 To FCopyValues.Count - 1
                ' Stops before row 100, so copied rows that do not fit are dropped.
                If CrntRow >= UBound(FRowDataList) Then
                    Exit For
                End If
                FRowDataList(CrntRow).Paste(FCopyValues(R))
                CrntRow += 1
            Next
            ' Re-applies the first pasted row's interval, so elapsed times are recomputed from
            ' that row downward.
            SetTimeInterval(Row, FRowDataList(Row).Get_(IDX_TIME_INTERVAL).DisplayValue)
        End Sub

        ''' <summary>
        ''' Returns S, so a missing key yields an empty string instead of throwing.
        ''' </summary>
        Public Function CalcScript(ByVal Key As String) As String
            Dim S As String = ""
            CalcScript = FCalcScript.TryGetValue(Key, S)
            Return S
        End Function

        ''' <summary>
        ''' Rejects negative real values in columns 0 and 1 of rows 0 to 99.
        ''' </summary>
        Public Overridable Sub Check()

            For i As Integer = 0 To GetRowCount() - 1
                Dim RowData As TRowData = GetRowData(i)

                If RowData.Get_(0).RealValue < 0.0# Or _
                   RowData.Get_(1).RealValue < 0.0# Then
                    Throw New Exception(FErrorMessage.Get_(INPUT_MINUS_NUMBER))
                End If

            Next
        End Sub
        ''' <summary>
        ''' Changes one column's unit in every row. Display values are re-expressed while real
        ''' values stay untouched, and the column is flagged in ChangeMeasureFlagList.
        ''' </summary>
        Public Sub SetDisplayMeasure(ByVal Col As Integer, ByVal Measure As Measure.TMeasure)

            FDisplayMeasureList(Col) = Measure
            ChangeMeasureFlagList(Col) = True
            For Row As Integer = LBound(FRowDataList) To UBound(FRowDataList)
                Dim RowData As TRowData = FRowDataList(Row)
                RowData.SetDisplayMeasure(Col, Measure)
            Next

        End Sub


        ''' <summary>
        ''' Entry point for a user edit. The base handles the time columns; subclasses call it first
        ''' and then handle their own columns.
        ''' </summary>
        Public Overridable Sub SetDisplayValue(ByVal Row As Integer, ByVal Col As Integer, ByVal DisplayValue As Double)
            Select Case Col
                Case IDX_ELAPSED_TIME
                    SetElapsedTime(Row, DisplayValue)

                Case IDX_TIME_INTERVAL
                    SetTimeInterval(Row, DisplayValue)

            End Select
        End Sub
        ''' <summary>
        ''' The user supplies the cumulative time. The SetElapsedTime script derives this row's
        ''' interval from it and from the previous row's elapsed time, with row 0 starting from 0. A
        ''' result of 0 or less stores interval 0.
        ''' </summary>
        Protected Overridable Sub SetElapsedTime(ByVal Row As Integer, ByVal DisplayValue As Double)
            Dim BeforeTime As Double

            If Row = 0 Then
                BeforeTime = 0.0#
            Else
                BeforeTime = GetRowData(Row - 1).Get_(IDX_ELAPSED_TIME).RealValue
            End If

            Dim RowData As TRowData = GetRowData(Row)
            RowData.Get_(IDX_ELAPSED_TIME).DisplayValue = DisplayValue
            Dim ElpsedTime As Double = RowData.Get_(IDX_ELAPSED_TIME).RealValue

            With Utility.TVBScript.GetScript
                ' Inputs are set as script statements, with each Double turned into text by
                ' concatenation. The stored script then runs, and TimeInterval is read back with
                ' Eval.
                .ExecuteStatement("ElapsedTime=" & ElpsedTime)
                .ExecuteStatement("BeforeTime=" & BeforeTime)
                .ExecuteStatement(CalcScript("SetElapsedTime"))
                Dim D1 As Double = .Eval("TimeInterval")
                If D1 > 0 Then
                    RowData.Get_(IDX_TIME_INTERVAL).RealValue = D1
                Else
                    RowData.Get_(IDX_TIME_INTERVAL).RealValue = 0
                End If

            End With

            ' When the next row has an interval, re-applying it recomputes that row's elapsed time
            ' from this row's new one, and the call continues down the rows.
            If Row < GetRowCount() - 1 Then
                Dim D As Double = GetRowData(Row + 1).Get_(IDX_TIME_INTERVAL).DisplayValue
                If D > 0 Then
                    SetTimeInterval(Row + 1, D)
                End If
            End If


        End Sub

        ''' <summary>
        ''' Stores the interval and derives this row's elapsed time from the previous row's elapsed
        ''' time through the SetTimeInterval script. The call then repeats for the next row while
        ''' that row's interval is above 0; because the call is virtual, every row reached also runs
        ''' the subclass's follow-up. Example: with intervals 1, 2, 0, 3 in rows 0 to 3, editing row
        ''' 0 updates rows 0 and 1, stops at row 2 and leaves row 3 as it was.
        ''' </summary>
        Protected Overridable Sub SetTimeInterval(ByVal Row As Integer, ByVal DisplayValue As Double)

            Dim RowData As TRowData = GetRowData(Row)
            RowData.Get_(IDX_TIME_INTERVAL).DisplayValue = DisplayValue
            Dim T As Double = CalcElapsedTime(Row)
            RowData.Get_(IDX_ELAPSED_TIME).RealValue = T

            If Row < GetRowCount() - 1 Then
                Dim D As Double = GetRowData(Row + 1).Get_(IDX_TIME_INTERVAL).DisplayValue
                If D > 0 Then
                    SetTimeInterval(Row + 1, D)
                End If
            End If

        End Sub

        ''' <summary>
        ''' Reads this row's real interval and the previous row's elapsed time, so earlier rows must
        ''' already be up to date. The script result is returned without being stored.
        ''' </summary>
        Protected Function CalcElapsedTime(ByVal Row As Integer) As Double

            Dim RowData As TRowData = GetRowData(Row)
            Dim BeforeTime As Double

            If Row = 0 Then
                BeforeTime = 0.0#
            Else
                BeforeTime = GetRowData(Row - 1).Get_(IDX_ELAPSED_TIME).RealValue
            End If

            Dim TimeInterval As Double = RowData.Get_(IDX_TIME_INTERVAL).RealValue
            With Utility.TVBScript.GetScript
                .ExecuteStatement("TimeInterval=" & TimeInterval)
                .ExecuteStatement("BeforeTime=" & BeforeTime)
                .ExecuteStatement(CalcScript("SetTimeInterval"))
                Return .Eval("ElapsedTime")
            End With

        End Function


        ''' <summary>
        ''' Starts the buffer with one empty array and inserts each copied row before it, so the
        ''' empty array stays last. Entry R - 1 selects data row R. Example: entries {3, 4} give the
        ''' buffer [row 4, row 5, empty].
        ''' </summary>
        Public Sub CopyRows(ByVal Rows As TSelectRowSet)

            ' Copy RowData
            Dim Low As Integer = 0

            FCopyValues = New TCopyValues
            FCopyValues.Add(New TValueArray)

            For R As Integer = TSelectRowRange.Low To TSelectRowRange.High
                If Rows.Contains(R - 1) Then
                    Low += 1
                    FCopyValues.Insert(Low - 1, FRowDataList(R).Copy())
                End If
            Next
        End Sub

        ''' <summary>
        ''' Copies before deleting, because DeleteRows overwrites the rows being copied.
        ''' </summary>
        Public Overridable Sub CutRows(ByVal Rows As TSelectRowSet)

            CopyRows(Rows)
            DeleteRows(Rows)

        End Sub


        ''' <summary>
        ''' Removes the block spanned by the selection, finding High and Low the same way InsertRows
        ''' does.
        ''' </summary>
        Public Overridable Sub DeleteRows(ByVal Rows As TSelectRowSet)
            Dim Low As Integer = TSelectRowRange.Low
            Dim High As Integer = TSelectRowRange.High

            For R As Integer = TSelectRowRange.Low To TSelectRowRange.High
                If Rows.Contains(R) Then
                    If R < High Then
                        High = R
                    End If
                    If R > Low Then
                        Low = R
                    End If
                End If
            Next

            Dim Count As Integer = Low - High + 1

            ' Rows from High + 1 upward take the row Count below them, working top-down so each
            ' source is read before it is overwritten. Example: entries {3, 4} give Count 2. Rows
            ' 4 to 98 take rows 6 to 100, and rows 99 and 100 are then cleared.
            For R As Integer = High + 1 To UBound(FRowDataList) - Count

                FRowDataList(R).Paste(FRowDataList(R + Count).Copy())
            Next

            For R As Integer = UBound(FRowDataList) - Count + 1 To UBound(FRowDataList)
                FRowDataList(R).ClearValue()
            Next

            ' Re-applies the interval of the row just above the removed block, which recomputes
            ' elapsed times from there downward.
            SetTimeInterval(High, FRowDataList(High).Get_(1).DisplayValue)

        End Sub


        ''' <summary>
        ''' Fetches the carry value from the shared calculator. Frequency, speed and position
        ''' calculations need it first, because they read FCarryValue.V.
        ''' </summary>
        Public Sub UpdateCarryValue()
            FCarryValue = CalcDischarge.TCalcCarryValue.Get_.GetCarryValue(False, False)

        End Sub

        Public ReadOnly Property Grid() As System.Windows.Forms.DataGridView
            Get
                Return FGrid
            End Get
        End Property

        Public ReadOnly Property DisplayMeasureList() As List(Of Measure.TMeasure)
            Get
                Return FDisplayMeasureList
            End Get
        End Property
    End Class

#End Region

#Region "TInputPatternSpeedGridData"

    ''' <summary>
    ''' Grid edited by speed per interval. Each row gives a time interval and the speed reached at
    ''' its end; frequency is derived from speed through scripts, and the distance is kept in column
    ''' 4. Subclasses supply CalcPosition, ChangePosition and ChangeAcceleration, which run after
    ''' every change to a row's time, speed or frequency.
    ''' </summary>
    Public MustInherit Class TInputPatternSpeedGridData
        Inherits TInputPatternGridData

        Protected MustOverride Function CalcPosition(ByVal PreFrequency As Double, ByVal Frequency As Double, ByVal PrePosition As Double, ByVal ElapsedTime As Double, ByVal TimeInterval As Double, ByVal V As Double) As Double
        Protected MustOverride Sub ChangePosition(ByVal Row As Integer)
        Protected MustOverride Sub ChangeAcceleration(ByVal Row As Integer)

        Public Sub New(ByVal Query As TADOQuery, ByVal Grid As System.Windows.Forms.DataGridView)
            MyBase.New(Query, Grid)
        End Sub

        ''' <summary>
        ''' Runs the SetSpeed script with Speed and the carry value V, then rounds the resulting
        ''' frequency to the output precision.
        ''' </summary>
        Protected Function CalcFrequency(ByVal Speed As Double) As Double
            Dim Frequency As Double
            With Utility.TVBScript.GetScript
                .ExecuteStatement("Speed=" & Utility.TFormater.Input.FloatToStr(Speed))
                .ExecuteStatement("V=" & Utility.TFormater.Input.FloatToStr(FCarryValue.V))
                .ExecuteStatement(FCalcScript("SetSpeed"))
                Frequency = .Eval("Frequency")
                Frequency = Math.Round(Frequency, Utility.TFormater.Output.Prec)
            End With

            Return Frequency
        End Function

        ''' <summary>
        ''' Produces one point per row, elapsed time against speed, both as displayed. It stops at
        ''' the first row after row 0 whose real interval is 0. Example: rows 0 to 3 filled and row
        ''' 4 with interval 0 set Count to 3 before returning.
        ''' </summary>
        Public Overrides Function GetChartPointList() As UnitChartDraw.TChartPointList
            Dim ChartPointList As New UnitChartDraw.TChartPointList(0)
            ChartPointList.Count = UBound(FRowDataList) + 1

            For i As Integer = LBound(FRowDataList) To UBound(FRowDataList)
                Dim DBL As TCellData = FRowDataList(i).Get_(IDX_TIME_INTERVAL)
                If i > 0 And DBL.RealValue = 0.0# Then
                    ChartPointList.Count = i - 1
                    Return ChartPointList
                End If
                Dim Point As UnitChartDraw.TChartPoint
                Point.X = FRowDataList(i).Get_(IDX_ELAPSED_TIME).DisplayValue
                Point.Y = FRowDataList(i).Get_(IDX_SPEED).DisplayValue
                ChartPointList.Item(i) = Point
            Next
            Return ChartPointList
        End Function

        ''' <summary>
        ''' Builds one torque segment per row with a positive interval, running from the previous
        ''' such row's frequency to this one's. Each segment uses the carry value of entry i - 1.
        ''' Rows with interval 0 are skipped and do not change PreFrequency.
        ''' </summary>
        Public Overrides Function GetIntervalTorque(ByVal RotorInertia As Double, ByVal Motor As TMotor) As List(Of Object)
            Dim PreFrequency As Double = 0.0#
            Dim CarryValueList As CarryValue.TRollingCarryValueList = CalcDischarge.TCalcCarryValue.Get_.GetCarryValue(Motor)
            Dim IntervalTorqueList As New List(Of Object)

            For i As Integer = LBound(FRowDataList) To UBound(FRowDataList)
                Dim RowData As TRowData = FRowDataList(i)
                Dim TimeInterval As Double = RowData.Get_(IDX_TIME_INTERVAL).RealValue
                If TimeInterval > 0.0# Then
                    Dim Frequency As Double = RowData.Get_(IDX_FREQUENCY).RealValue
                    Dim CarryValue As CarryValue.TRollingCarryValue = CarryValueList(i - 1)

                    ' A sign change means the frequency crosses 0 inside the interval, so the
                    ' interval is split there in proportion. Example: previous 10, current -30 and
                    ' interval 2 give |2 / -40 * 10| = 0.5. That yields 10 to 0 over 0.5 and 0 to
                    ' -30 over 1.5.
                    If Frequency * PreFrequency < 0.0# Then
                        Dim TimeInterval1 As Double = Math.Abs(TimeInterval / (Frequency - PreFrequency) * PreFrequency)
                        IntervalTorqueList.Add(New TorqueValue.TTorqueValue(CarryValue, RotorInertia, TimeInterval1, PreFrequency, 0.0#))
                        TimeInterval -= TimeInterval1
                        IntervalTorqueList.Add(New TorqueValue.TTorqueValue(CarryValue, RotorInertia, TimeInterval, 0.0#, Frequency))
                    Else
                        IntervalTorqueList.Add(New TorqueValue.TTorqueValue(CarryValue, RotorInertia, TimeInterval, PreFrequency, Frequency))
                    End If

                    PreFrequency = Frequency

                End If
            Next

            Return IntervalTorqueList
        End Function

        ''' <summary>
        ''' Turns the speed rows into trapezoid elements for the position grid in five passes. The
        ''' passes merge rows of equal slope, split entries at zero crossings, check the shape,
        ''' compute positions, and group accelerate, constant and decelerate entries. Each later
        ''' pass stops at the first entry with interval 0, which works because unused array entries
        ''' stay 0.
        ''' </summary>
        Public Overrides Function GetPath() As List(Of Object)
            'Get only the editing values from the grid
            Dim TempGridValue(DATA_ROW_COUNT + 1, 3) As Double
            Dim NormalPath(DATA_ROW_COUNT * 3 + 1, 4) As Double


            'Initialize the temporary grid values
            For i As Integer = LBound(TempGridValue) To UBound(TempGridValue)
                TempGridValue(i, 0) = 0.0#
                TempGridValue(i, 1) = 0.0#
                TempGridValue(i, 2) = 0.0#
                TempGridValue(i, 3) = 0.0#

            Next

            Dim j As Integer = 0 '(counter of temporary grid values)
            Dim Angel As Double = 0.0#
            Dim PreAngel As Double = 0.0#
            Dim PreFrequency As Double = 0.0#
            Dim TimeInterval As Double
            Dim Ang As Double
            For i As Integer = LBound(FRowDataList) To UBound(FRowDataList)
                Dim DataRow As TRowData = FRowDataList(i)

                TimeInterval = Utility.TFormater.Truncate(DataRow.Get_(IDX_TIME_INTERVAL).RealValue)

                If TimeInterval > 0.0# Then

                    'Speed exists in the pattern
                    Ang = Utility.TFormater.Truncate(DataRow.Get_(IDX_SPEED).RealValue)
                    'Angle difference
                    Angel = Utility.TFormater.Truncate((Ang - PreAngel) / TimeInterval)

                    ' Consecutive rows with the same speed change per second form one motion.
                    ' Example: speed 10 over 2 s then 20 over 2 s both have slope 5, so they merge
                    ' into one 4 s entry ending at speed 20; a following 20 over 3 s has slope 0
                    ' and starts a new entry. Rows before the first non-zero slope accumulate in
                    ' entry 0, which the later passes use only as the entry before the first.
                    If PreFrequency = Angel Then
                        'The Angle is the same as before,so add it.
                        TempGridValue(j, 1) = Utility.TFormater.Truncate(TempGridValue(j, 1) + TimeInterval)
                        TempGridValue(j, 2) = Utility.TFormater.Truncate(DataRow.Get_(IDX_FREQUENCY).RealValue)
                        TempGridValue(j, 3) = Utility.TFormater.Truncate(DataRow.Get_(IDX_SPEED).RealValue)
                    Else
                        j = j + 1
                        TempGridValue(j, 1) = TimeInterval
                        TempGridValue(j, 2) = Utility.TFormater.Truncate(DataRow.Get_(IDX_FREQUENCY).RealValue)
                        TempGridValue(j, 3) = Utility.TFormater.Truncate(DataRow.Get_(IDX_SPEED).RealValue)
                    End If
                    PreFrequency = Angel
                    PreAngel = Ang
                End If

            Next


            'Clear the NormalPath
            For i As Integer = LBound(NormalPath) To UBound(NormalPath)
                NormalPath(i, 0) = 0.0#
                NormalPath(i, 1) = 0.0#
                NormalPath(i, 2) = 0.0#
                NormalPath(i, 3) = 0.0#
                NormalPath(i, 4) = 0.0#

            Next

            'Fix so that the speed change always come to the end of each interval.
            j = 1
            Dim k As Integer = 1
            Do
                ' Comparing the Double with the string "0" converts the string, so this is a
                ' numeric test for 0.
                If TempGridValue(j, 1) = "0" Then
                    Exit Do
                End If
                ' The sign test uses the speeds in column 3, while the split is weighted by the
                ' frequencies in column 2. The first part gets frequency and speed 0; the second
                ' keeps this entry's values.
                If TempGridValue(j, 3) * TempGridValue(j - 1, 3) < 0.0# Then
                    'The Speed is just cross the 0
                    Dim PrevSpeed As Double = TempGridValue(j - 1, 2)
                    Dim NextSpeed As Double = TempGridValue(j, 2)
                    Dim Time As Double = TempGridValue(j, 1)

                    ' Share of the entry before the crossing: PrevSpeed 10 (or -10), NextSpeed -30
                    ' (or 30) and Time 2 give 10 / 40 * 2 = 0.5, leaving 1.5 for the second part.
                    Time = Utility.TFormater.Truncate(Math.Abs(PrevSpeed) / (Math.Abs(NextSpeed) + Math.Abs(PrevSpeed)) * Time)

                    'the first interval
                    NormalPath(k, 1) = Time
                    NormalPath(k, 2) = 0.0#
                    NormalPath(k, 3) = 0.0#
                    k += 1

                    'the second interval
                    NormalPath(k, 1) = Utility.TFormater.Truncate(TempGridValue(j, 1) - Time)
                    NormalPath(k, 2) = TempGridValue(j, 2)
                    NormalPath(k, 3) = TempGridValue(j, 3)
                    k += 1
                Else
                    'normal operation
                    NormalPath(k, 1) = TempGridValue(j, 1)
                    NormalPath(k, 2) = TempGridValue(j, 2)
                    NormalPath(k, 3) = TempGridValue(j, 3)
                    k += 1
                End If
                j += 1
            Loop


            'Make sure the speed-change row with o Interval should not come at the mid of Interval(s).
            j = 1
            ' Column 2 now holds frequency and is treated as acceleration. Two neighbouring
            ' non-zero values must be equal, otherwise the motion is not one trapezoid and an
            ' exception is thrown.
            Dim PreAcceleration As Double = 0.0#
            Dim CurAcceleration As Double
            Do
                If NormalPath(j, 1) = "0" Then
                    Exit Do
                End If
                CurAcceleration = NormalPath(j, 2)
                If PreAcceleration <> "0" And CurAcceleration <> "0" And PreAcceleration <> CurAcceleration Then
                    Throw New System.ApplicationException("Not Trapezoid.")
                End If

                PreAcceleration = CurAcceleration
                j += 1
            Loop

            ' The last entry must have frequency 0, so the path ends at rest.
            If PreAcceleration <> 0.0# Then
                Throw New System.ApplicationException("Last Interval is not 0 Angel or 0 Speed.")
            End If

            Dim PreDistance As Double
            Dim CurDistance As Double
            Dim TimeElapsed As Double
            Dim SpeedValue As Double


            're calc the distance
            j = 1
            ' Column 0 becomes the cumulative time. Column 4 becomes the position from
            ' CalcPosition, chained from the previous entry's frequency and position; the interval
            ' in column 1 is passed as the argument named SpeedValue.
            Do
                If NormalPath(j, 1) = 0.0# Then
                    Exit Do
                End If

                NormalPath(j, 0) = Utility.TFormater.Truncate(NormalPath(j - 1, 0) + NormalPath(j, 1))


                PreAcceleration = NormalPath(j - 1, 2)
                CurAcceleration = NormalPath(j, 2)

                PreDistance = NormalPath(j - 1, 4)

                TimeElapsed = NormalPath(j, 0)
                SpeedValue = NormalPath(j, 1)

                NormalPath(j, 4) = Utility.TFormater.Truncate(CalcPosition(PreAcceleration, CurAcceleration, PreDistance, TimeElapsed, SpeedValue, FCarryValue.V))

                j += 1

            Loop


            Dim PathList As New List(Of Object)
            'Merge the same motion to one spped path element 
            j = 1
            ' Entries with frequency 0 become constant elements. A non-zero entry starts a
            ' trapezoid: its time is the acceleration, an immediately following non-zero entry is
            ' added as the constant part, and the next entry, whatever its frequency, closes it as
            ' the deceleration. Example: entries (1 s, 5), (2 s, 5), (1 s, 0) give one 4 s element
            ' with Acceleration 1, Deceleration 1 and Angel equal to the last entry's position.
            Do
                If NormalPath(j, 1) = "0" Then
                    Exit Do
                End If

                If NormalPath(j, 2) = "0" Then
                    'Constant speed
                    Dim P As New TSpeedGridPath
                    P.TimeInterval = NormalPath(j, 1)
                    P.Angel = NormalPath(j, 4)
                    PathList.Add(P)
                    j += 1
                Else
                    Dim P As New TSpeedGridPath
                    P.TimeInterval = NormalPath(j, 1)
                    P.Acceleration = NormalPath(j, 1)
                    P.Angel = NormalPath(j, 4)
                    j += 1
                    If NormalPath(j, 2) <> "0" Then
                        P.TimeInterval = Utility.TFormater.Truncate(P.TimeInterval + NormalPath(j, 1))
                        P.Angel = NormalPath(j, 4)
                        j += 1
                    End If
                    P.TimeInterval = Utility.TFormater.Truncate(P.TimeInterval + NormalPath(j, 1))
                    P.Angel = NormalPath(j, 4)
                    P.Deceleration = NormalPath(j, 1)
                    j += 1
                    PathList.Add(P)
                End If
            Loop

            Return PathList
        End Function

        ''' <summary>
        ''' Rebuilds all rows from TPositionGridPath elements, one per row starting at row 1, with
        ''' row 0 left blank. Rows are filled top-down because CalcElapsedTime reads the previous
        ''' row's elapsed time. Elements of another type throw InvalidCastException.
        ''' </summary>
        Public Overrides Sub SetPath(ByVal PathList As List(Of Object))
            'Clear the row data
            For i As Integer = LBound(FRowDataList) To UBound(FRowDataList)
                Dim RowData As TRowData = FRowDataList(i)
                RowData = Nothing
                FRowDataList(i) = GetNewRow()
            Next

            For i As Integer = 0 To PathList.Count - 1
                Dim P As TPositionGridPath = CType(PathList(i), TPositionGridPath)

                'Fill the speed path
                Dim RowData As TRowData = FRowDataList(i + 1)

                ' Interval and speed are set first, because elapsed time, frequency and the
                ' subclass hooks read them.
                RowData.Get_(IDX_TIME_INTERVAL).SetRealValue(P.TimeInterval)
                RowData.Get_(IDX_SPEED).SetRealValue(P.Speed)
                RowData.Get_(IDX_ELAPSED_TIME).RealValue = CalcElapsedTime(i + 1)
                RowData.Get_(IDX_FREQUENCY).RealValue = CalcFrequency(P.Speed)
                ChangePosition(i + 1)
                ChangeAcceleration(i + 1)
                RowData.SetEdit(True)
            Next

        End Sub

        ''' <summary>
        ''' Converts the edited speed to its real unit and derives the frequency from it. The
        ''' subclass then updates position and acceleration.
        ''' </summary>
        Protected Sub SetSpeed(ByVal Row As Integer, ByVal DisplayValue As Double)
            Dim RowData As TRowData = GetRowData(Row)
            RowData.Get_(IDX_SPEED).DisplayValue = DisplayValue
            Dim Speed As Double = RowData.Get_(IDX_SPEED).RealValue
            RowData.Get_(IDX_FREQUENCY).RealValue = CalcFrequency(Speed)

            ChangePosition(Row)
            ChangeAcceleration(Row)
        End Sub

        ''' <summary>
        ''' Recomputes frequency and distance for rows 1 to 100, chaining each row's distance from
        ''' the previous row's frequency and distance. A row with interval 0 resets both to 0, so
        ''' the chain restarts after a blank row.
        ''' </summary>
        Public Overrides Sub Recalc()
            Dim PrevFrequency As Double = 0.0#
            Dim PrevDistance As Double = 0.0#

            For i As Integer = 1 To UBound(FRowDataList)
                Dim RowData As TRowData = FRowDataList(i)
                Dim TimeInterval As Double = RowData.Get_(IDX_TIME_INTERVAL).RealValue
                Dim Distance As Double
                Dim Frequency As Double = 0.0#
                Dim Speed As Double


                Distance = 0.0#

                If TimeInterval <> 0.0# Then
                    Dim ElapsedTime As Double = GetCellData(i, IDX_ELAPSED_TIME).RealValue
                    Speed = RowData.Get_(IDX_SPEED).RealValue
                    Frequency = CalcFrequency(Speed)
                    RowData.Get_(IDX_FREQUENCY).RealValue = Frequency
                    Distance = CalcPosition(PrevFrequency, Frequency, PrevDistance, ElapsedTime, TimeInterval, FCarryValue.V)
                    ' Column 4 holds the distance in this grid.
                    GetCellData(i, 4).RealValue = Distance
                    ChangeAcceleration(i)
                End If
                PrevFrequency = Frequency
                PrevDistance = Distance

            Next
        End Sub

        ''' <summary>
        ''' The base handles the time columns first; columns 2 and 3 are handled here.
        ''' </summary>
        Public Overrides Sub SetDisplayValue(ByVal Row As Integer, ByVal Col As Integer, ByVal DisplayValue As Double)
            MyBase.SetDisplayValue(Row, Col, DisplayValue)
            Select Case Col
                Case IDX_FREQUENCY
                    SetFrequency(Row, DisplayValue)

                Case IDX_SPEED
                    SetSpeed(Row, DisplayValue)

            End Select
        End Sub

        Protected Overrides Sub SetElapsedTime(ByVal Row As Integer, ByVal DisplayValue As Double)
            MyBase.SetElapsedTime(Row, DisplayValue)
            ChangePosition(Row)
            ChangeAcceleration(Row)

        End Sub

        ''' <summary>
        ''' Inverse of CalcFrequency: the SetFrequency script turns frequency and V into a speed,
        ''' stored as a real value. Unlike CalcFrequency, this result is not rounded.
        ''' </summary>
        Protected Sub SetFrequency(ByVal Row As Integer, ByVal DisplayValue As Double)
            Dim Frequency As Double
            Dim RowData As TRowData = GetRowData(Row)

            RowData.Get_(IDX_FREQUENCY).DisplayValue = DisplayValue
            Frequency = RowData.Get_(IDX_FREQUENCY).RealValue

            With Utility.TVBScript.GetScript
                .ExecuteStatement("Frequency=" & Frequency)
                .ExecuteStatement("V=" & FCarryValue.V)
                .ExecuteStatement(FCalcScript("SetFrequency"))
                Dim Speed As Double = .Eval("Speed")
                RowData.Get_(IDX_SPEED).RealValue = Speed
            End With

            ChangePosition(Row)
            ChangeAcceleration(Row)
        End Sub

        ''' <summary>
        ''' Runs the base first, so the elapsed time is current before the hooks use it. The base's
        ''' downward repetition reaches this override for each later row as well.
        ''' </summary>
        Protected Overrides Sub SetTimeInterval(ByVal Row As Integer, ByVal DisplayValue As Double)
            MyBase.SetTimeInterval(Row, DisplayValue)
            ChangePosition(Row)
            ChangeAcceleration(Row)

        End Sub

    End Class
#End Region

#Region "TInputPatternPositionGridData"
    ''' <summary>
    ''' Grid edited by position per interval. Each row gives a time interval, a target position in
    ''' column 4, and acceleration and deceleration times in columns 5 and 6; a constant-speed part
    ''' fills the remaining time. A row is moving when its position differs from the row above and
    ''' stopping otherwise. Subclasses supply UpdateSpeed and ChangeAccelerationVelocity, which run
    ''' after each change.
    ''' </summary>
    Public MustInherit Class TInputPatternPositionGridData
        Inherits TInputPatternGridData

        Public MustOverride Sub UpdateSpeed(ByVal Row As Integer)
        Public MustOverride Sub ChangeAccelerationVelocity(ByVal Row As Integer)
        Public Sub New(ByVal Query As TADOQuery, ByVal Grid As System.Windows.Forms.DataGridView)
            MyBase.New(Query, Grid)

        End Sub

        Private Function ToDisplayValue(ByVal Value As Double) As Double
            Dim FromID As Integer = FRealMeasureList(0).ID
            Dim ToID As Integer = FDisplayMeasureList(0).ID

            ToDisplayValue = FManager.Convert(FromID, ToID, Value)
            ToDisplayValue = Value

        End Function

        ''' <summary>
        ''' Adds per-row rules for rows 0 to 99, applied to truncated values. Acceleration and
        ''' deceleration times must be non-negative and fit in the interval. A moving row with an
        ''' interval needs both times, and a stopping row must have neither. Example: interval 5
        ''' with 3 and 3 fails because 6 exceeds 5; 2 and 2 leave 1 s at constant speed.
        ''' </summary>
        Public Overrides Sub Check()
            MyBase.Check()
            'Check Time Interval and Addeleration and Deceleration

            Dim Acceleration As Double
            Dim Deceleration As Double
            Dim PreDistance As Double
            Dim Distance As Double
            Dim TimeInterval As Double

            ' Row 0 is compared against a starting position of 0.
            PreDistance = 0.0#
            For i As Integer = 0 To GetRowCount() - 1
                Dim RowData As TRowData = GetRowData(i)
                TimeInterval = Utility.TFormater.Truncate(RowData.Get_(IDX_TIME_INTERVAL).RealValue)
                Acceleration = Utility.TFormater.Truncate(RowData.Get_(5).RealValue)
                Deceleration = Utility.TFormater.Truncate(RowData.Get_(6).RealValue)
                Distance = Utility.TFormater.Truncate(RowData.Get_(4).RealValue)

                If Acceleration < 0.0# Or Deceleration < 0.0# Then
                    Throw New Exception(FErrorMessage.Get_(INPUT_MINUS_NUMBER))
                End If

                'Check out of Acc/Dece Zone
                If TimeInterval < Utility.TFormater.Truncate(Acceleration + Deceleration) Then
                    Throw New Exception(FErrorMessage.Get_(ILLEGAL_TIME_INTERVAL))
                End If


                'Check Position in the zone between constant speed and prev/next stopping.
                If TimeInterval > 0.0# And Distance <> PreDistance And Acceleration = 0.0# Then
                    Throw New Exception(FErrorMessage.Get_(NOT_INPUT_ACCELERATION))
                End If
                If TimeInterval > 0.0# And Distance <> PreDistance And Deceleration = 0.0# Then
                    Throw New Exception(FErrorMessage.Get_(NOT_INPUT_DECELERATION))
                End If

                If Distance = PreDistance And (Acceleration <> 0.0# Or Deceleration <> 0.0#) Then
                    Throw New Exception(FErrorMessage.Get_(ILLEGAL_UNDER_SUSPENSION))
                End If

                PreDistance = Distance
            Next
        End Sub

        Public Overrides Sub CutRows(ByVal Rows As TSelectRowSet)
            MyBase.CutRows(Rows)
            For R As Integer = TSelectRowRange.Low To TSelectRowRange.High
                If Rows.Contains(R) Then
                    ' Index R of the first selected entry is the data row just before the removed
                    ' block. Re-applying its position also re-evaluates the row that moved up
                    ' behind it. Row 0 is the fixed first line, so there the moved-up row 1 is
                    ' re-applied itself.
                    SetPosition(Math.Max(R, 1), FRowDataList(Math.Max(R, 1)).Get_(4).DisplayValue)
                    Exit For

                End If

            Next

        End Sub

        ''' <summary>
        ''' A row's state depends on the row above, so every state is recomputed after the rows
        ''' shift.
        ''' </summary>
        Public Overrides Sub DeleteRows(ByVal Rows As TSelectRowSet)
            MyBase.DeleteRows(Rows)
            RecalcPositionRowDataState()
        End Sub

        ''' <summary>
        ''' Draws each row as a trapezoid over cumulative time. It adds a point at the end of
        ''' acceleration at the row's speed, one at the end of the constant part when there is one,
        ''' and one at the end of deceleration at speed 0. Example: interval 4, acceleration 1,
        ''' deceleration 1 and speed 10 give points at 1, 3 and 4. The loop stops at the first row
        ''' whose values are all 0, and Count is set to the final C.
        ''' </summary>
        Public Overrides Function GetChartPointList() As UnitChartDraw.TChartPointList
            Dim ChartPointList As New UnitChartDraw.TChartPointList(0)
            ChartPointList.Count = UBound(FRowDataList) * 3 + 2

            Dim Point As UnitChartDraw.TChartPoint
            Point.X = 0.0#
            Point.Y = 0.0#
            ChartPointList.Item(0) = Point

            Dim CurRowData As TRowData
            Dim C As Integer = 1
            Dim PreIntervalTime As Double = 0.0#
            For i As Integer = 1 To UBound(FRowDataList)
                CurRowData = FRowDataList(i)
                Dim IntervalTime As Double = CurRowData.Get_(IDX_TIME_INTERVAL).RealValue
                Dim A As Double = CurRowData.Get_(5).RealValue
                Dim D As Double = CurRowData.Get_(6).RealValue
                Dim L As Double = IntervalTime - A - D
                Dim Speed As Double = CurRowData.Get_(IDX_SPEED).DisplayValue

                If IntervalTime = 0.0# And A = 0.0# And D = 0.0# And L = 0.0# And Speed = 0.0# Then
                    Exit For
                End If
                If IntervalTime = 0.0# And i > UBound(FRowDataList) Then
                    Exit For
                End If

                'Acceleration
                PreIntervalTime += A
                Point.X = ToDisplayValue(PreIntervalTime)
                Point.Y = Speed

                C += 1
                ChartPointList.Item(C) = Point

                'Linear Speed
                If L > 0.0# Then
                    PreIntervalTime += L
                    Point.X = ToDisplayValue(PreIntervalTime)
                    Point.Y = Speed
                    C += 1

                    ChartPointList.Item(C) = Point
                End If

                'Deceleration
                PreIntervalTime += D
                Point.X = ToDisplayValue(PreIntervalTime)
                Point.Y = 0.0#
                C += 1
                ChartPointList.Item(C) = Point

            Next
            ChartPointList.Count = C
            Return ChartPointList
        End Function


        ''' <summary>
        ''' Builds torque segments for rows 1 to 100, each using the carry value of entry i - 1.
        ''' Speed and PreFrequency hold the positions from column 4, so a row counts as moving when
        ''' its position differs from that of the last accepted row with an interval.
        ''' </summary>
        Public Overrides Function GetIntervalTorque(ByVal RotorInertia As Double, ByVal Motor As TMotor) As List(Of Object)
            Dim PreFrequency As Double = 0.0#
            Dim CurFrequency As Double
            Dim CarryValueList As CarryValue.TRollingCarryValueList = CalcDischarge.TCalcCarryValue.Get_.GetCarryValue(Motor)
            Dim IntervalTorqueList As New List(Of Object)

            For i As Integer = LBound(FRowDataList) To UBound(FRowDataList)
                Dim CurRowData As TRowData = FRowDataList(i)
                Dim CarryValueIndex As Integer = i - 1
                If CarryValueIndex >= 0 Then
                    Dim CurCarryValue As CarryValue.TRollingCarryValue = CarryValueList(CarryValueIndex)
                    Dim TimeInterval As Double = CurRowData.Get_(IDX_TIME_INTERVAL).RealValue
                    Dim A As Double = CurRowData.Get_(5).RealValue
                    Dim D As Double = CurRowData.Get_(6).RealValue
                    Dim Speed As Double = CurRowData.Get_(4).RealValue

                    ' Some rows are skipped and do not update the previous position: rows with
                    ' negative values, rows whose times do not fit, and moving rows lacking an
                    ' acceleration or deceleration time.
                    If A < 0.0# Or D < 0.0# Or TimeInterval < 0.0# Then
                        Continue For
                    ElseIf A + D > TimeInterval Then
                        Continue For
                    ElseIf (A = 0.0# Or D = 0.0#) And Speed <> PreFrequency Then
                        Continue For
                    Else
                        If TimeInterval > 0.0# Then

                            ' A stopping row that has an acceleration or deceleration time empties
                            ' the list and throws. Otherwise it contributes one segment at
                            ' constant frequency.
                            If Speed = PreFrequency Then
                                If A <> 0.0# Or D <> 0.0# Then
                                    IntervalTorqueList.Clear()
                                    Throw New System.Exception(FErrorMessage.Get_(ILLEGAL_UNDER_SUSPENSION))
                                End If
                                'Under Suspension No Acceleration
                                CurFrequency = CurRowData.Get_(IDX_FREQUENCY).RealValue
                                IntervalTorqueList.Add(New TorqueValue.TTorqueValue( _
                                                                       CurCarryValue, _
                                                                       RotorInertia, _
                                                                       TimeInterval, _
                                                                       CurFrequency, _
                                                                       CurFrequency _
                                                       ))
                            Else
                                CurFrequency = CurRowData.Get_(IDX_FREQUENCY).RealValue


                                ' A moving row splits into up to three segments: 0 to the
                                ' frequency over the acceleration time, constant over the rest,
                                ' and the frequency back to 0 over the deceleration time. Example:
                                ' interval 5, acceleration 1 and deceleration 2 give segments of
                                ' 1, 2 and 2 s.
                                If A > 0.0# Then
                                    IntervalTorqueList.Add(New TorqueValue.TTorqueValue( _
                                                                       CurCarryValue, _
                                                                       RotorInertia, _
                                                                       A, _
                                                                       0.0#, _
                                                                       CurFrequency _
                                                   ))
                                End If

                                Dim C As Double = TimeInterval - A - D
                                If C > 0.0# Then

                                    IntervalTorqueList.Add(New TorqueValue.TTorqueValue( _
                                                                      CurCarryValue, _
                                                                      RotorInertia, _
                                                                      C, _
                                                                      CurFrequency, _
                                                                      CurFrequency _
                                                  ))
                                End If

                                If D > 0.0# Then

                                    IntervalTorqueList.Add(New TorqueValue.TTorqueValue( _
                                                                      CurCarryValue, _
                                                                      RotorInertia, _
                                                                      D, _
                                                                      CurFrequency, _
                                                                      0.0# _
                                                  ))
                                End If

                            End If

                            PreFrequency = Speed
                        End If

                    End If

                End If
            Next

            Return IntervalTorqueList
        End Function

        Public Overrides Sub SetDisplayValue(ByVal Row As Integer, ByVal Col As Integer, ByVal DisplayValue As Double)
            MyBase.SetDisplayValue(Row, Col, DisplayValue)
            Select Case Col
                Case 4
                    SetPosition(Row, DisplayValue)

                Case 5
                    SetAccleration(Row, DisplayValue)

                Case 6
                    SetDeceleration(Row, DisplayValue)

            End Select
        End Sub

        Protected Overrides Sub SetElapsedTime(ByVal Row As Integer, ByVal DisplayValue As Double)
            MyBase.SetElapsedTime(Row, DisplayValue)
            UpdateSpeed(Row)
            ChangeAccelerationVelocity(Row)

        End Sub

        ''' <summary>
        ''' Validates first, rewrapping any failure as an ApplicationException with the same
        ''' message. Each row with an interval becomes speed-grid elements whose speed is the one
        ''' reached at the element's end. A row is either a single stop, or acceleration to its
        ''' speed, an optional constant part and deceleration to 0. Example: interval 5,
        ''' acceleration 1, deceleration 2 and speed 10 give (1, 10), (2, 10), (2, 0).
        ''' </summary>
        Public Overrides Function GetPath() As List(Of Object)
            Try
                Check()
            Catch ex As Exception
                Throw New System.ApplicationException(ex.Message)
            End Try

            Dim PathList As New List(Of Object)
            Dim TimeInterval As Double
            Dim Speed As Double
            Dim A As Double
            Dim D As Double
            Dim L As Double
            Dim Path As TPositionGridPath

            For i As Integer = 1 To UBound(FRowDataList)
                Dim RowData As TRowData = FRowDataList(i)
                TimeInterval = Utility.TFormater.Truncate(RowData.Get_(IDX_TIME_INTERVAL).RealValue)
                If TimeInterval > 0.0# Then
                    Speed = Utility.TFormater.Truncate(RowData.Get_(IDX_SPEED).RealValue)
                    If Speed = 0.0# Then
                        'Stopper
                        Path = New TPositionGridPath
                        Path.TimeInterval = TimeInterval
                        PathList.Add(Path)
                    Else
                        A = Utility.TFormater.Truncate(RowData.Get_(5).RealValue)
                        D = Utility.TFormater.Truncate(RowData.Get_(6).RealValue)
                        L = Utility.TFormater.Truncate(TimeInterval - A - D)

                        Path = New TPositionGridPath
                        Path.TimeInterval = A
                        Path.Speed = Speed
                        PathList.Add(Path)

                        If L > 0.0# Then
                            Path = New TPositionGridPath
                            Path.TimeInterval = L
                            Path.Speed = Speed
                            PathList.Add(Path)
                        End If

                        Path = New TPositionGridPath
                        Path.TimeInterval = D
                        Path.Speed = 0.0#
                        PathList.Add(Path)
                    End If
                End If
            Next
            Return PathList
        End Function

        ''' <summary>
        ''' Rebuilds rows from TSpeedGridPath elements starting at row 1, setting interval,
        ''' position, acceleration and deceleration, then running the hooks and computing elapsed
        ''' time. Rows are filled top-down because elapsed time reads the row above. States are
        ''' recomputed at the end because each depends on its neighbour.
        ''' </summary>
        Public Overrides Sub SetPath(ByVal PathList As List(Of Object))
            For i As Integer = LBound(FRowDataList) To UBound(FRowDataList)
                Dim RowData As TRowData = FRowDataList(i)
                FRowDataList(i) = GetNewRow()
            Next

            Dim Path As TSpeedGridPath

            For i As Integer = 0 To PathList.Count - 1
                Path = CType(PathList(i), TSpeedGridPath)

                Dim RowData As TRowData = FRowDataList(i + 1)

                RowData.Get_(IDX_TIME_INTERVAL).SetRealValue(Path.TimeInterval)
                RowData.Get_(4).SetRealValue(Path.Angel)
                RowData.Get_(5).SetRealValue(Path.Acceleration)
                RowData.Get_(6).SetRealValue(Path.Deceleration)
                UpdateSpeed(i + 1)
                ChangeAccelerationVelocity(i + 1)

                RowData.Get_(IDX_ELAPSED_TIME).RealValue = CalcElapsedTime(i + 1)

                RowData.SetEdit(True)
            Next
            RecalcPositionRowDataState()
        End Sub

        ''' <summary>
        ''' Re-applies the position of the first pasted row. That sets its state and acceleration
        ''' values and re-applies the following row.
        ''' </summary>
        Public Overrides Sub PasteRows(ByVal Row As Integer)
            MyBase.PasteRows(Row)
            SetPosition(Row, FRowDataList(Row).Get_(4).DisplayValue)
        End Sub

        ''' <summary>
        ''' Reruns the hooks for each row from 1 to 100 that has an interval.
        ''' </summary>
        Public Overrides Sub Recalc()
            For i As Integer = 1 To UBound(FRowDataList)
                Dim RowData As TRowData = FRowDataList(i)
                Dim TimeInterval As Double = RowData.Get_(IDX_TIME_INTERVAL).RealValue

                If TimeInterval <> 0.0# Then
                    UpdateSpeed(i)
                    ChangeAccelerationVelocity(i)
                End If
            Next
        End Sub

        ''' <summary>
        ''' Rows 1 to 99 are compared with the last position seen, starting at 0. PP changes only
        ''' when a row moves, so it equals the position of the row above, or 0 for row 1. Example:
        ''' positions 0, 10, 10, 5 in rows 1 to 4 give stopping, moving, stopping, moving.
        ''' </summary>
        Protected Sub RecalcPositionRowDataState()
            Dim PP As Double = 0.0#

            For i As Integer = 1 To GetRowCount() - 1
                Dim R As TRowData = GetRowData(i)
                Dim P As Double = R.Get_(4).RealValue
                If PP = P Then
                    R.State = TPositionRowDataState.prSTOPING
                Else
                    R.State = TPositionRowDataState.prMOVING
                    PP = P
                End If

            Next
        End Sub

        ''' <summary>
        ''' Stores the time, then lets the subclass recompute speed and the derived values.
        ''' </summary>
        Protected Sub SetAccleration(ByVal Row As Integer, ByVal DisplayValue As Double)
            GetCellData(Row, 5).DisplayValue = DisplayValue
            UpdateSpeed(Row)
            ChangeAccelerationVelocity(Row)
        End Sub

        Protected Sub SetDeceleration(ByVal Row As Integer, ByVal DisplayValue As Double)
            GetCellData(Row, 6).DisplayValue = DisplayValue
            UpdateSpeed(Row)
            ChangeAccelerationVelocity(Row)
        End Sub

        ''' <summary>
        ''' Row must be at least 1, because the row above is read. An equal position makes the row
        ''' stopping and zeroes its acceleration and deceleration times; a different one makes it
        ''' moving.
        ''' </summary>
        Protected Sub SetPosition(ByVal Row As Integer, ByVal DisplayValue As Double, Optional ByVal UserUpdate As Boolean = True)

            'Display & Real value is same
            GetCellData(Row, 4).DisplayValue = DisplayValue

            Dim P As Double = GetCellData(Row, 4).RealValue
            Dim PP As Double = GetCellData(Row - 1, 4).RealValue

            If PP = P Then
                GetRowData(Row).State = TPositionRowDataState.prSTOPING
                GetRowData(Row).Get_(5).RealValue = 0.0#
                GetRowData(Row).Get_(6).RealValue = 0.0#
            Else
                GetRowData(Row).State = TPositionRowDataState.prMOVING
            End If

            UpdateSpeed(Row)
            ChangeAccelerationVelocity(Row)

            ' The next row's state depends on this row's position, so it is re-applied once with
            ' UserUpdate False, which ends the chain there. Row 99 does not reach row 100, because
            ' the test is against GetRowCount.
            If UserUpdate AndAlso GetRowCount() > Row + 1 Then
                SetPosition(Row + 1, GetCellData(Row + 1, 4).DisplayValue, False)
            End If

        End Sub

        ''' <summary>
        ''' Runs the base first, so the elapsed time is updated before speed is recomputed.
        ''' </summary>
        Protected Overrides Sub SetTimeInterval(ByVal Row As Integer, ByVal DisplayValue As Double)
            MyBase.SetTimeInterval(Row, DisplayValue)
            UpdateSpeed(Row)
            ChangeAccelerationVelocity(Row)

        End Sub

    End Class
#End Region


#Region "External Force"
    ''' <summary>
    ''' One column of per-row check flags, 101 cells, kept aligned with the grid rows and holding
    ''' its own copy buffer. Unlike the grid classes, selection entry k here stands for cell k.
    ''' </summary>
    Public Class TExternalForceColData

        ''' <summary>
        ''' Every cell starts False, the same default used when cells are cleared.
        ''' </summary>
        Public Sub New()

            FDefaultValue = False
            For i As Integer = 0 To DATA_ROW_COUNT
                FCells(i) = FDefaultValue
            Next
        End Sub

        Public Function GetCell(ByVal Row As Integer) As Boolean
            Return FCells(Row)
        End Function


        Public Sub SetCell(ByVal Row As Integer, ByVal Checked As Boolean)
            FCells(Row) = Checked
        End Sub

        Private FCells(DATA_ROW_COUNT) As Boolean
        Private FDefaultValue As Boolean
        Public ReadOnly Property CheckCopyValues() As List(Of Boolean)
            Get
                Return FCheckCopyValues
            End Get
        End Property

        Private FCheckCopyValues As New List(Of Boolean)

        ''' <summary>
        ''' Default indexer, so Me(I) in SetStatus goes through SetCell.
        ''' </summary>
        Default Public Property Cell(ByVal Row As Integer) As Boolean
            Get
                Return GetCell(Row)
            End Get
            Set(ByVal Value As Boolean)
                SetCell(Row, Value)
            End Set
        End Property
        ''' <summary>
        ''' Writes rows 0 to 99 as "1" or "0", each with a Row attribute; cell 100 is not saved. Doc
        ''' must be passed even though it is Optional.
        ''' </summary>
        Public Sub SaveStatus(ByVal Node As System.Xml.XmlElement, Optional ByVal Doc As System.Xml.XmlDocument = Nothing)
            Dim E As System.Xml.XmlElement = Doc.CreateElement(XML_CONST.XML_PATTERN_EXTERNAL_FORCE_COL)
            Node.AppendChild(E)

            For i As Integer = 0 To 99
                Dim CE As System.Xml.XmlElement = Doc.CreateElement(XML_CONST.XML_PATTERN_EXTERNAL_FORCE_ROW)
                E.AppendChild(CE)
                Dim B As Boolean = FCells(i)
                Dim T As System.Xml.XmlText
                If B Then
                    T = Doc.CreateTextNode("1")
                Else
                    T = Doc.CreateTextNode("0")
                End If
                Dim ND As System.Xml.XmlAttribute = Doc.CreateAttribute("Row")
                ND.Value = i.ToString()
                CE.Attributes.Append(ND)
                CE.AppendChild(T)
            Next
        End Sub

        ''' <summary>
        ''' Reads row elements in document order into cells from 0, skipping other children, until
        ''' 100 cells are set or the children run out. The Row attribute is not read. The name
        ''' comparison follows Option Compare Text, so it ignores case.
        ''' </summary>
        Public Sub SetStatus(ByVal Node As System.Xml.XmlNode, Optional ByVal Doc As System.Xml.XmlDocument = Nothing)


            Dim c As Integer = 0
            Dim I As Integer = 0
            Do While (I < DATA_ROW_COUNT)
                Dim N1 As System.Xml.XmlNode = Node.ChildNodes.Item(c)
                If N1.Name = XML_CONST.XML_PATTERN_EXTERNAL_FORCE_ROW Then
                    Me(I) = N1.InnerText = "1"
                    I += 1

                End If
                c += 1
                If c >= Node.ChildNodes.Count Then
                    Exit Do
                End If

            Loop

        End Sub

        ''' <summary>
        ''' Finds the span the same way as the grid's InsertRows, but the cells cleared are the
        ''' selected entries themselves. Example: entries {3, 4} make cells 100 down to 5 take cells
        ''' 98 down to 3, and cells 3 and 4 are reset to False.
        ''' </summary>
        Public Sub InsertRows(ByVal Rows As TSelectRowSet)

            Dim Low As Integer = 0
            Dim High As Integer = DATA_ROW_COUNT

            For R As Integer = 0 To DATA_ROW_COUNT
                If Rows.Contains(R) Then
                    If R < High Then
                        High = R
                    End If
                    If R > Low Then
                        Low = R
                    End If
                End If
            Next

            Dim Count As Integer = Low - High + 1

            For R As Integer = UBound(FCells) To Low + 1 Step -1

                FCells(R) = FCells(R - Count)
            Next

            For R As Integer = High To Low
                FCells(R) = FDefaultValue
            Next
        End Sub

        ''' <summary>
        ''' Collects the flags of the selected cells in ascending order, replacing the previous
        ''' buffer.
        ''' </summary>
        Public Sub CopyRows(ByVal Rows As TSelectRowSet)
            Dim Low As Integer = 0
            FCheckCopyValues.Clear()

            For R As Integer = 0 To DATA_ROW_COUNT
                If Rows.Contains(R) Then
                    Low += 1
                    FCheckCopyValues.Insert(Low - 1, FCells(R))


                End If
            Next
        End Sub

        Public Overridable Sub CutRows(ByVal Rows As TSelectRowSet)
            CopyRows(Rows)
            DeleteRows(Rows)
        End Sub

        ''' <summary>
        ''' Cells from High onward take the cell Count above them. Example: entries {3, 4} make
        ''' cells 3 to 98 take cells 5 to 100, and cell 100 is then reset.
        ''' </summary>
        Public Sub DeleteRows(ByVal Rows As TSelectRowSet)
            Dim Low As Integer = 0
            Dim High As Integer = DATA_ROW_COUNT

            For R As Integer = 0 To DATA_ROW_COUNT
                If Rows.Contains(R) Then
                    If R < High Then
                        High = R
                    End If
                    If R > Low Then
                        Low = R
                    End If
                End If
            Next

            Dim Count As Integer = Low - High + 1

            For R As Integer = High To UBound(FCells) - Count

                FCells(R) = FCells(R + Count)
            Next

            For R As Integer = FCells.Length - Count + 1 To FCells.Length - 1
                FCells(R) = FDefaultValue
            Next

        End Sub


        ''' <summary>
        ''' Does nothing when no flags are buffered. Writing stops before cell 100, so flags that do
        ''' not fit are dropped.
        ''' </summary>
        Public Sub PasteRows(ByVal Row As Integer)

            Dim CrntRow As Integer
            Dim EndRow As Integer

            If HasCopyRowData() = False Then
                Return
            End If

            EndRow = Row + FCheckCopyValues.Count

            Dim Rows As New TSelectRowSet
            For i As Integer = Row To EndRow
                Rows.Add(i)
            Next

            InsertRows(Rows)

            CrntRow = Row
            For R As Integer = 0 To FCheckCopyValues.Count - 1

                If CrntRow >= UBound(FCells) Then
                    Exit For
                End If
                FCells(CrntRow - 1) = FCheckCopyValues.Item(R)
                CrntRow += 1
            Next
        End Sub

        Public Function HasCopyRowData() As Boolean
            HasCopyRowData = (FCheckCopyValues.Count > 0)
        End Function

    End Class


    ''' <summary>
    ''' Collection of external-force columns that forwards each row operation to every column,
    ''' keeping all columns aligned. It registers itself with the shared carry-value calculator when
    ''' constructed.
    ''' </summary>
    Public Class TExternalForceGridData
        Public Sub New()

            CalcDischarge.TCalcCarryValue.Get_.SetExternalForceGridData(Me)
        End Sub


        Public Sub CopyRows(ByVal Rows As TSelectRowSet)

            For R As Integer = 0 To FCols.Count - 1
                Dim Col As TExternalForceColData = FCols(R)
                Col.CopyRows(Rows)
            Next

        End Sub

        ''' <summary>
        ''' Replaces the columns with the given ones, sharing the same objects. It must run before
        ''' SetStatus and the row operations.
        ''' </summary>
        Public Sub SetExternalForceColDataList(ByVal ExternalForceColDataList As List(Of InputPatternGridData.TExternalForceColData))
            FCols.Clear()
            For C As Integer = 0 To ExternalForceColDataList.Count - 1
                FCols.Add(ExternalForceColDataList(C))
            Next

        End Sub

        Public Property DataType() As Integer
            Get
                Return FDataType
            End Get
            Set(ByVal Value As Integer)
                FDataType = Value
            End Set
        End Property

        Public Function GetCol(ByVal ACol As Integer) As TExternalForceColData

            Return FCols(ACol)
        End Function

        Default Public ReadOnly Property Col(ByVal ACol As Integer) As TExternalForceColData
            Get
                Return GetCol(ACol)
            End Get
        End Property


        Public ReadOnly Property Cols() As List(Of Object)
            Get
                Return FCols
            End Get
        End Property


        ''' <summary>
        ''' Items are stored as Object. The other methods convert them to TExternalForceColData
        ''' implicitly, so any other item type throws there, while PasteRows skips it.
        ''' </summary>
        Private FCols As New List(Of Object)
        Private FDataType As Integer
        Public Sub CutRows(ByVal Rows As TSelectRowSet)

            For R As Integer = 0 To FCols.Count - 1
                Dim Col As TExternalForceColData = FCols(R)
                Col.CutRows(Rows)
            Next
        End Sub

        Public Sub DeleteRows(ByVal Rows As TSelectRowSet)
            For R As Integer = 0 To FCols.Count - 1
                Dim Col As TExternalForceColData = FCols(R)
                Col.DeleteRows(Rows)
            Next
        End Sub

        ''' <summary>
        ''' The count comes from the carry-value calculator, not from FCols, so the two can differ.
        ''' </summary>
        Public Function GetColCount() As Integer
            GetColCount = CalcDischarge.TCalcCarryValue.Get_.GetPartExternalForceCount()
        End Function

        Public Overridable Sub PasteRows(ByVal Row As Integer)
            For R As Integer = 0 To FCols.Count - 1
                Dim [Object] As Object = FCols(R)
                If TypeOf [Object] Is TExternalForceColData Then
                    Dim Col As TExternalForceColData = DirectCast([Object], TExternalForceColData)
                    Col.PasteRows(Row)
                End If

            Next
        End Sub

        Public Sub InsertRows(ByVal Rows As TSelectRowSet)
            For R As Integer = 0 To FCols.Count - 1
                Dim Col As TExternalForceColData = FCols(R)
                Col.InsertRows(Rows)

            Next

        End Sub

        ''' <summary>
        ''' Hands the C-th column element, in document order, to column C and skips other children.
        ''' FCols must already hold that many columns.
        ''' </summary>
        Public Sub SetStatus(ByVal Node As System.Xml.XmlNode)
            Dim C As Integer = 0
            For I As Integer = 0 To Node.ChildNodes.Count - 1
                Dim N1 As System.Xml.XmlNode = Node.ChildNodes.Item(I)
                If N1.Name = XML_CONST.XML_PATTERN_EXTERNAL_FORCE_COL Then
                    Dim Col As TExternalForceColData = GetCol(C)
                    Col.SetStatus(N1)
                    C += 1
                End If
            Next


        End Sub

    End Class

#End Region

End Class
