' Models measurement units: TMeasureClass groups units and remembers a default and a user-chosen
' unit, and TMeasure is one unit with a caption and a link back to its class. TMeasureManager
' builds all of them from the database once. Its constructor reads every unit class, then every
' unit of each class, and finally applies the user choices stored in the config file under
' USER_DEFAULT_MEASURE_SECTION. The single manager lives in the shared Measure.FMeasureManager,
' which TMeasureClass.UserMeasure also reads, so GetInstance must have run before that property is
' used. Convert looks up a factor for each unit pair at call time rather than caching it.
Imports System.Data.OleDb

Public Class Measure

    ''' <summary>
    ''' Set by TMeasureManager.GetInstance and reset to Nothing by the manager's Dispose, after
    ''' which the next GetInstance reloads everything from the database.
    ''' </summary>
    Public Shared FMeasureManager As Measure.TMeasureManager

#Region "  const  "

    ''' <summary>
    ''' Config file section holding one key per unit class ID, whose value is the ID of the unit the
    ''' user chose for that class.
    ''' </summary>
    Public Shared ReadOnly Property USER_DEFAULT_MEASURE_SECTION As String
        Get
            Return "USER_DEFAULT_MEASURE"
        End Get
    End Property

#End Region

#Region "    TMeasureClass    "

    '単位クラス
    Public Class TMeasureClass
        Implements IDisposable

#Region "    field    "
        'field
        Private FID As Integer                         '単位クラスID
        Private FName As String                        '単位クラス名
        Private FMeasureList As List(Of TMeasure)      '所属単位リスト
        ''' <summary>
        ''' Both this field and FUserMeasureID hold unit IDs, which SetUserMeasureID compares with
        ''' TMeasure.ID.
        ''' </summary>
        Private FDefaultMeasureID As Integer           '所属単位リストの表示順indexのうちデフォルトとなる単位index
        Private FUserMeasureID As Integer              '所属単位リストの表示順indexのうちユーザーが選択した単位index

        'property
        Public ReadOnly Property ID As Integer
            Get
                Return FID
            End Get
        End Property
        Public ReadOnly Property Name As String
            Get
                Return FName
            End Get
        End Property
        Public ReadOnly Property MeasureList As List(Of TMeasure)
            Get
                Return FMeasureList
            End Get
        End Property
        Public ReadOnly Property DefaultMeasureID As Integer
            Get
                Return FDefaultMeasureID
            End Get
        End Property
        Public ReadOnly Property UserMeasureID As Integer
            Get
                Return FUserMeasureID
            End Get
        End Property
        Public ReadOnly Property UserMeasure As Measure.TMeasure
            Get
                Return GetUserMeasure()
            End Get
        End Property

        ''' <summary>
        ''' Resolves through the manager's global unit table, not this class's own list. It needs
        ''' Measure.FMeasureManager to be set and returns Nothing for an ID the manager does not
        ''' know.
        ''' </summary>
        Private Function GetUserMeasure() As Measure.TMeasure
            Return Measure.FMeasureManager.GetMeasure(FUserMeasureID)
        End Function

        ''' <summary>
        ''' Only an ID present in this class's list is accepted; anything else leaves the current
        ''' value. For example, the -1 the manager passes for a missing config key keeps the default
        ''' unless some unit has that ID.
        ''' </summary>
        Public Sub SetUserMeasureID(ID As Integer)
            For Index = 0 To FMeasureList.Count - 1
                If FMeasureList(Index).ID = ID Then
                    FUserMeasureID = ID
                    Exit For
                End If
            Next
        End Sub
#End Region

#Region "    Constructor    "

        ''' <summary>
        ''' The user choice starts equal to the default, so UserMeasure has a value even when the
        ''' config file has no entry; the unit list starts empty and TMeasureManager fills it.
        ''' </summary>
        Public Sub New(ByVal ID As Integer,
                       ByVal Name As String,
                       ByVal DefaultMeasureID As Integer)
            FID = ID
            FName = Name
            FDefaultMeasureID = DefaultMeasureID
            FUserMeasureID = DefaultMeasureID
            FMeasureList = New List(Of TMeasure)
        End Sub

#End Region

#Region "    methods    "

        ''' <summary>
        ''' Linear search over this class's units; returns Nothing when the ID is not one of them.
        ''' </summary>
        Public Function GetMeasure(ByVal ID As Integer) As TMeasure
            For Index = 0 To FMeasureList.Count - 1
                With FMeasureList(Index)
                    If .ID = ID Then
                        Return FMeasureList(Index)
                    End If
                End With
            Next

            Return Nothing
        End Function

        ''' <summary>
        ''' Writes the chosen unit ID under the class ID key but does not change FUserMeasureID;
        ''' SetUserMeasureID must also be called for the choice to take effect before the manager is
        ''' rebuilt.
        ''' </summary>
        Public Sub SaveUserDefaultMeasure(ByVal IniFile As Utility.IIniFile, ByVal ID As Integer)
            IniFile.WriteInteger(Measure.USER_DEFAULT_MEASURE_SECTION, FID.ToString(), ID)
        End Sub

        ''' <summary>
        ''' Empties the unit list; the TMeasure objects are still held in the manager's global table
        ''' until the manager is disposed.
        ''' </summary>
        Protected Overridable Overloads Sub Dispose(disposing As Boolean)
            If Not Me.disposedValue Then
                If disposing Then
                    FMeasureList.Clear()
                    FMeasureList = Nothing 'List(Of TMeasure)
                End If
            End If
            Me.disposedValue = True
        End Sub

#Region " IDisposable Support "
        Private disposedValue As Boolean

        Public Overloads Sub Dispose() Implements IDisposable.Dispose
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub
#End Region


#End Region
    End Class
#End Region

    '単位(cm, inch等)
    Public Class TMeasure

#Region "    field    "
        'field
        Private FID As Integer                       '単位ID
        Private FCaption As String                   '表示単位名
        ''' <summary>
        ''' Back-reference to the owning class, set once when TMeasureManager reads the unit.
        ''' </summary>
        Private FMeasureClass As TMeasureClass       '所属単位クラス

        'property
        Public ReadOnly Property ID As Integer
            Get
                Return FID
            End Get
        End Property
        Public ReadOnly Property Caption As String
            Get
                Return FCaption
            End Get
        End Property
        Public ReadOnly Property MeasureClass As TMeasureClass
            Get
                Return FMeasureClass
            End Get
        End Property
#End Region

#Region "    Constructor    "

        Public Sub New(ByVal ID As Integer,
                       ByVal Caption As String,
                       ByVal MeasureClass As TMeasureClass)
            FID = ID
            FCaption = Caption
            FMeasureClass = MeasureClass

        End Sub

#End Region
    End Class

    Public Class TMeasureManager
        Implements IDisposable
        ''' <summary>
        ''' All unit classes keyed by class ID as text; filled once in the constructor.
        ''' </summary>
        Private FMeasureClassList As Dictionary(Of String, TMeasureClass)
        ''' <summary>
        ''' Every unit of every class, keyed by unit ID as text. It is Shared, so a new manager
        ''' replaces it for all. Unit IDs must be unique across classes, because Dictionary.Add
        ''' throws on a repeat.
        ''' </summary>
        Private Shared FMeasureList As Dictionary(Of String, TMeasure)
        ''' <summary>
        ''' Separate query on FormMain.ADOConnection, used by Convert; the Query passed to the
        ''' constructor serves only the initial load.
        ''' </summary>
        Private FQuery As TADOQuery
        ''' <summary>
        ''' Factor from the last Convert call, overwritten each time.
        ''' </summary>
        Private Exc As Double

#Region "    Constructor    "
        ''' <summary>
        ''' Works in two passes: first all unit classes in muc_cd order, then one parameterised
        ''' query per class for its units in muv_cd order. Each unit goes both into its class's list
        ''' and into the global table. User defaults are applied last, once every list is complete,
        ''' because SetUserMeasureID needs the units to be present.
        ''' </summary>
        Private Sub New(ByVal Query As TADOQuery)
            FQuery = New TADOQuery(FormMain.ADOConnection)
            FMeasureClassList = New Dictionary(Of String, Measure.TMeasureClass)
            FMeasureList = New Dictionary(Of String, Measure.TMeasure)

            '全単位クラスを取得
            Query.DatasetClear()
            Query.SQLClear()
            Query.SQL = "select muc_cd,muc_name,muc_default_muv_cd from m_machine_unit_class order by muc_cd"
            Query.SetAdapter()
            Query.Open()

            Dim wID As Integer
            Dim wMeasure As Measure.TMeasure
            Dim wMeasureClass As Measure.TMeasureClass
            For Row = 0 To Query.DataTable.Rows.Count - 1
                ' Integer.Parse on the column value requires a non-null numeric code, and a
                ' duplicate class code makes Dictionary.Add throw.
                wID = Integer.Parse(Query.DataTable.Rows(Row)(0))
                wMeasureClass = New Measure.TMeasureClass(wID,
                                             Query.DataTable.Rows(Row)("muc_name").ToString(),
                                             Integer.Parse(Query.DataTable.Rows(Row)("muc_default_muv_cd")))
                FMeasureClassList.Add(wID.ToString(), wMeasureClass)
            Next

            Query.DatasetClear()
            Query.SQLClear()

            '各単位クラスに所属する単位リストの生成
            For Index = 0 To FMeasureClassList.Count - 1
                '全単位を取得
                Query.DatasetClear()
                Query.SQLClear()
                Query.SQL = "select muv_cd,muv_symbol from t_machine_unit_value "
                Query.SQL = "where muv_muc_cd=? order by muv_cd"
                Query.SetAdapter()
                ' Values is indexed in enumeration order, the same order that
                ' LoadUserDefaultMeasure and GetMeasureClassOfIndex use.
                wMeasureClass = FMeasureClassList.Values(Index)
                Query.SetParam.SelectCommand.Parameters.Add("@muv_muc_cd", OleDbType.VarChar).Value = wMeasureClass.ID.ToString()
                Query.Open()

                For Row = 0 To Query.DataTable.Rows.Count - 1
                    Query.DataTable.Rows(Row).BeginEdit()

                    wID = Integer.Parse(Query.DataTable.Rows(Row)(0))
                    wMeasure = New Measure.TMeasure(wID,
                                            Query.DataTable.Rows(Row)(1).ToString(),
                                            wMeasureClass)
                    wMeasureClass.MeasureList.Add(wMeasure)
                    FMeasureList.Add(wID.ToString(), wMeasure)

                    Query.DataTable.Rows(Row).EndEdit()
                Next
            Next

            Query.DatasetClear()
            Query.SQLClear()

            '設定ファイルからそれぞれの単位クラスIDとユーザー定義単位indexのマッピングを取得する
            LoadUserDefaultMeasure()

        End Sub
#End Region

#Region "    methods    "
        '設定ファイルからそれぞれの単位クラスIDとユーザー定義単位indexのマッピングを取得する
        Private Sub LoadUserDefaultMeasure()
            ' Reads from the config file in the root save directory, with -1 as the fallback when
            ' a class has no stored choice.
            Dim IniFile = Utility.TConfigFile.GetConfigFile(Utility.TConfigFile.TSaveDirType.sdRoot)
            Dim wMeasureID As Integer
            Dim wMeasureClass As TMeasureClass
            For Index = 0 To FMeasureClassList.Count - 1
                wMeasureClass = FMeasureClassList.Values(Index)
                wMeasureID = IniFile.ReadInteger(Measure.USER_DEFAULT_MEASURE_SECTION, wMeasureClass.ID.ToString(), -1)
                wMeasureClass.SetUserMeasureID(wMeasureID)
            Next
        End Sub

        ''' <summary>
        ''' Creates the manager on the first call only; later calls return it and ignore Query.
        ''' </summary>
        Public Shared Function GetInstance(ByVal Query As TADOQuery) As TMeasureManager
            If IsNothing(FMeasureManager) = True Then
                FMeasureManager = New TMeasureManager(Query)
            End If

            Return FMeasureManager
        End Function

        '単位クラスの取得
        Public Function GetMeasureClass(ByVal ID As Integer) As TMeasureClass
            ' Returns Nothing for an unknown class ID instead of throwing.
            If FMeasureClassList.ContainsKey(ID.ToString()) = False Then
                Return Nothing
            End If

            Dim MeasureClass As TMeasureClass = Nothing
            FMeasureClassList.TryGetValue(ID.ToString(), MeasureClass)
            Return MeasureClass
        End Function

        '単位の取得
        Public Function GetMeasure(ByVal ID As Integer) As TMeasure
            Dim Measure As Measure.TMeasure = Nothing

            If FMeasureList.ContainsKey(ID.ToString) = False Then
                Return Nothing
            End If

            FMeasureList.TryGetValue(ID.ToString, Measure)

            Return Measure
        End Function

        '単位変換
        Public Function Convert(ByVal FromID As Integer, ByVal ToID As Integer, ByVal Value As Double) As Double
            Dim ConvertMeasure As Double

            If FromID = ToID Then Return Value
            If Value = 0.0 Then Return 0.0
            '単位変換係数の算出
            FQuery.DatasetClear()
            FQuery.SQLClear()
            FQuery.SQL = "select mue_exchange from m_machine_unit_exc "
            FQuery.SQL = "where mue_from_muv_cd=? and mue_to_muv_cd=?"
            FQuery.SetAdapter()
            FQuery.SetParam.SelectCommand.Parameters.Add("@mue_from_muv_cd", OleDbType.VarChar).Value = FromID.ToString()
            FQuery.SetParam.SelectCommand.Parameters.Add("@mue_to_muv_cd", OleDbType.VarChar).Value = ToID.ToString()
            FQuery.Open()
            Exc = Double.Parse(FQuery.DataTable.Rows(0)(0))

            FQuery.DatasetClear()
            FQuery.SQLClear()

            '切り捨て処理
            Value = Utility.TFormater.Output.FormatIntZero(Value)

            ConvertMeasure = Utility.TFormater.Output.FormatIntZero(Value * Exc)

            Return ConvertMeasure
        End Function

        '単位クラスリストの数を返す
        Public Function GetMeasureClassCount() As Integer
            Return FMeasureClassList.Count
        End Function

        '単位クラスリストをIndexで指定して返す
        Public Function GetMeasureClassOfIndex(ByVal Index As Integer) As TMeasureClass
            ' Pair with GetMeasureClassCount to walk all classes by position, from 0 to the count
            ' minus 1.
            Return FMeasureClassList.Values(Index)
        End Function

        ''' <summary>
        ''' Disposes each class, which empties its unit list, then drops both tables and the query.
        ''' It also clears the shared Measure.FMeasureManager so that GetInstance builds a fresh
        ''' manager; existing TMeasureClass objects then lose their UserMeasure lookup.
        ''' </summary>
        Protected Overridable Overloads Sub Dispose(disposing As Boolean)
            If Not Me.disposedValue Then
                If disposing Then
                    Dim MeasureClass As TMeasureClass
                    Dim Measure As TMeasure
                    For Index = 0 To FMeasureClassList.Count - 1
                        MeasureClass = FMeasureClassList.Values(Index)
                        If IsNothing(MeasureClass) = False Then
                            MeasureClass.Dispose()
                            MeasureClass = Nothing
                        End If
                    Next

                    FMeasureClassList.Clear()
                    FMeasureClassList = Nothing 'Dictionary(Of String, TMeasureClass)

                    For Index = 0 To FMeasureList.Count - 1
                        Measure = FMeasureList.Values(Index)
                        If IsNothing(Measure) = False Then
                            Measure = Nothing
                        End If
                    Next

                    FMeasureList.Clear()
                    FMeasureList = Nothing 'Dictionary(Of String, TMeasure)

                    FMeasureManager = Nothing

                    FQuery.DatasetClear()
                    FQuery.SQLClear()
                    FQuery = Nothing 'TAdoQuery
                End If
            End If
            Me.disposedValue = True
        End Sub

#Region " IDisposable Support "
        Private disposedValue As Boolean

        Public Overloads Sub Dispose() Implements IDisposable.Dispose
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub
#End Region

#End Region

    End Class
End Class
