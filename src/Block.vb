' Loads machine blocks and their elements (factors) from the database, caches their pictures and
' calculation scripts, and runs each factor's script to turn incoming carry values into outgoing
' ones. TBlockManager is a single shared instance that loads blocks lazily. Each TBlock loads its
' factors lazily through TFactorMaker, and each TFactor loads its input items lazily. All of them
' share one TADOQuery, so every loader clears it before and after use. TUserFactor wraps a
' database factor read from a user file together with its own saved inputs, and TMotorFactor is a
' factor whose inputs and pictures follow a chosen motor. Option Compare Text makes the = and <>
' string tests in this file case-insensitive.
Option Compare Text

Imports System.Xml

Public Class Block

    ''' <summary>
    ''' Set only by TBlockManager.GetInstance. TBlock.IsAttachable, TFactor.GetFormula,
    ''' TUserFactor.Load and TUserFactor.UpdateImage read it directly, so GetInstance must have run
    ''' before any of them is called.
    ''' </summary>
    Private Shared FBlockManager As TBlockManager
    ''' <summary>
    ''' Set on the first call to TFactorImage.GetInstance and reused afterwards, so every factor
    ''' draws its pictures from the same cache.
    ''' </summary>
    Private Shared FFactorImage As TFactorImage
    Private Const DEFAULT_MOTOR_MODERATING_RATIO As Integer = 1
    ''' <summary>
    ''' Compared with FormMain.intProductType in the TMotorFactor constructor to switch the default
    ''' motor pictures to the GV2 set.
    ''' </summary>
    Private Const BRUSHLESS As Integer = 2

    ''' <summary>
    ''' Renames output carry names to input names, so a factor's script reads its predecessor's
    ''' outputs as its own inputs: "Vout" becomes "Vin" and "TFout" becomes "TFin". String.Replace
    ''' is ordinal and case-sensitive, and text containing none of the twelve names comes back
    ''' unchanged.
    ''' </summary>
    Public Shared Function VariableInToOut(ByVal S As String) As String

        S = S.Replace("WAout", "WAin")
        S = S.Replace("WJout", "WJin")
        S = S.Replace("Uout", "Uin")
        S = S.Replace("Hout", "Hin")
        ' "Fout" is replaced before "TFout", which already turns "TFout" into "TFin". Likewise
        ' "Hout" turns "THout" into "THin", "Uout" handles "TUout", and "Aout" handles "WAout".
        ' The order of these calls therefore does not change the result.
        S = S.Replace("Fout", "Fin")
        S = S.Replace("Vout", "Vin")
        S = S.Replace("JLout", "JLin")
        S = S.Replace("TFout", "TFin")
        S = S.Replace("TUout", "TUin")
        S = S.Replace("THout", "THin")
        S = S.Replace("Aout", "Ain")
        S = S.Replace("Bout", "Bin")
        Return S

    End Function

    ''' <summary>
    ''' 要素ブロッククラス
    ''' </summary>
    ''' <remarks></remarks>
    Public Class TBlock
        Implements IDisposable

        ''' <summary>
        ''' 要素リスト
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property Factors() As List(Of TFactor)
            Get
                ' The first read runs a database query, so any caller of Factors, including
                ' ClearUserFactor, may touch the shared query.
                Return GetFactors()
            End Get
        End Property
        ''' <summary>
        ''' Block code from mmb_cd. It is also the value bound to the parameter that selects this
        ''' block's elements in LoadFactors.
        ''' </summary>
        Protected FID As Integer
        Public ReadOnly Property ID() As Integer
            Get
                Return FID
            End Get
        End Property
        Protected FCaption As String
        Public ReadOnly Property Caption() As String
            Get
                Return FCaption
            End Get
        End Property
        ''' <summary>
        ''' The manager's query object, shared with the manager and with every factor. It is the
        ''' reason each loader resets the dataset and SQL around its own use.
        ''' </summary>
        Protected FQuery As TADOQuery
        Protected FImage As String
        ''' <summary>
        ''' Stays Nothing until first accessed. After loading it holds one entry per element row in
        ''' tme_cd order, plus any user factors that TBlockManager.LoadUserFactor appends later.
        ''' </summary>
        Protected FFactors As List(Of TFactor)
        ''' <summary>
        ''' Docking behaviours are compared by TBlockManager.IsAttachable: this block's DockingOut
        ''' must equal the next block's DockingIn.
        ''' </summary>
        Protected FDockingIn As CarryValue.TBehavior
        Public ReadOnly Property DockingIn() As CarryValue.TBehavior
            Get
                Return FDockingIn
            End Get
        End Property
        Protected FDockingOut As CarryValue.TBehavior
        Public ReadOnly Property DockingOut() As CarryValue.TBehavior
            Get
                Return FDockingOut
            End Get
        End Property
        Public ReadOnly Property Note() As String
            Get
                Return FNote
            End Get
        End Property
        Protected FNote As String
        Public ReadOnly Property Image() As String
            Get
                Return FImage
            End Get
        End Property

        ''' <summary>
        ''' Loads on first use and returns the list itself rather than a copy. Adding to the
        ''' returned list, as LoadUserFactor does, therefore changes the block's own factors.
        ''' </summary>
        Protected Function GetFactors() As List(Of TFactor)

            If IsNothing(FFactors) Then LoadFactors()
            Return FFactors

        End Function

        ''' <summary>
        ''' Reads this block's element rows and turns each row into a factor through
        ''' TFactorMaker.Create.
        ''' </summary>
        Protected Sub LoadFactors()

            Dim I As Integer
            'load factors of current block 
            FQuery.DatasetClear()
            ' The query is cleared first so rows or statement text left by another user of the
            ' same query object do not mix into this read.
            FQuery.SQLClear()
            FQuery.SQL = "select * from t_machine_element"
            FQuery.SQL = " where tme_mmb_cd=?"
            FQuery.SQL = " order by tme_cd"
            FQuery.SetAdapter()
            ' OleDb binds ? placeholders by position, so the parameter name here is only a label;
            ' the block code is sent as text.
            FQuery.SetParam.SelectCommand.Parameters.Add("@tme_mmb_cd", OleDb.OleDbType.VarChar).Value = FID.ToString()
            FQuery.Open()
            FFactors = New List(Of TFactor)

            ' The rows are read while FQuery still holds them. TFactorMaker.Create and the TFactor
            ' constructor issue no queries, so the table is not disturbed while the loop runs.
            For I = 0 To FQuery.DataTable.Rows.Count - 1

                With FQuery.DataTable.Rows(I)
                    .BeginEdit() 'Add[15-06-2013]
                    ' Create returns Nothing for element types other than 0 and 1, and that
                    ' Nothing is stored in the list as it is.
                    FFactors.Add(TFactorMaker.Create(FQuery.DataTable.Rows(I), FQuery, Me))
                    .EndEdit()
                End With
            Next

            ' The query is cleared again so the next caller starts from an empty statement.
            FQuery.DatasetClear()
            FQuery.SQLClear()

        End Sub

        ''' <summary>
        ''' Factors are not loaded here; that waits for the first access. TMotorFactor builds a
        ''' placeholder block with Nothing as the query, so such a block must never be asked for its
        ''' factors.
        ''' </summary>
        Public Sub New(ByVal ID As Integer, ByVal Caption As String, ByVal DockingIn As CarryValue.TBehavior, ByVal DockingOut As CarryValue.TBehavior, ByVal Note As String, ByVal Query As TADOQuery, ByVal Image As String)
            FID = ID
            FCaption = Caption
            FQuery = Query
            FDockingIn = DockingIn
            FDockingOut = DockingOut
            FImage = Image
        End Sub
        Public Sub ClearUserFactor()

            ' Walks from the end because Remove shifts later items down, and a forward index would
            ' skip the item after each removal. For [A, U1, U2], U2 is removed at index 2 and then
            ' U1 at index 1.
            For I As Integer = Factors.Count - 1 To 0 Step -1
                Dim F As TFactor = Factors(I)
                If TypeOf F Is TUserFactor Then

                    ' The factor is removed from the list before it is disposed, so the list never
                    ' holds a disposed user factor.
                    FFactors.Remove(F)
                    F.Dispose()

                End If
            Next

        End Sub
        ''' <summary>
        ''' Refreshes the pictures of the user factors only; database factors in the same list are
        ''' left alone.
        ''' </summary>
        Public Sub UpdateUserFactorImage()

            For I As Integer = 0 To Factors.Count - 1
                Dim F As TFactor = Factors(I)
                If TypeOf F Is TUserFactor Then
                    Dim UF As TUserFactor = CType(F, TUserFactor)
                    UF.UpdateImage()
                End If
            Next

        End Sub
        ''' <summary>
        ''' Linear search that returns the first factor with this ID, or Nothing if none matches. It
        ''' loads the factors first if needed.
        ''' </summary>
        Public Function GetFactor(ByVal ID As Integer) As TFactor

            If IsNothing(FFactors) Then LoadFactors()
            For I As Integer = 0 To FFactors.Count - 1
                Dim F As TFactor = FFactors(I)
                If F.ID = ID Then
                    Return F
                End If
            Next

            Return Nothing

        End Function
        ''' <summary>
        ''' Because of Option Compare Text, "Motor" matches a factor captioned "motor". The first
        ''' match in list order wins.
        ''' </summary>
        Public Function GetFactorName(ByVal Caption As String) As TFactor

            If IsNothing(FFactors) Then LoadFactors()
            For I As Integer = 0 To FFactors.Count - 1
                Dim F As TFactor = FFactors(I)
                If F.Caption = Caption Then
                    Return F
                End If
            Next

            Return Nothing

        End Function
        ''' <summary>
        ''' Returns the outgoing docking side, the same value as DockingOut.
        ''' </summary>
        Public Function GetBehavior() As CarryValue.TBehavior

            Return FDockingOut

        End Function
        Public Function IsAttachable(ByVal Block As TBlock) As Boolean

            ' Me is the upstream (outgoing) side and Block the downstream (incoming) side. The
            ' order of the two arguments matters.
            Return FBlockManager.IsAttachable(Me, Block)

        End Function

#Region "IDisposable Support"
        Private disposedValue As Boolean ' To detect redundant calls

        ' IDisposable
        Protected Overridable Sub Dispose(ByVal disposing As Boolean)
            ' disposedValue makes a second call do nothing.
            If Not Me.disposedValue Then
                If disposing Then

                    If Not IsNothing(FFactors) Then
                        For Each F As TFactor In FFactors
                            If Not IsNothing(F) Then F.Dispose()
                        Next
                        FFactors.Clear()
                    End If

                End If

                ' When disposing is True the list has already been emptied above, so this pass
                ' finds nothing. It only disposes factors when Dispose(False) is called.
                If Not IsNothing(FFactors) Then
                    For Each F As TFactor In FFactors
                        If Not IsNothing(F) Then F.Dispose()
                    Next
                    FFactors.Clear()
                End If

            End If
            Me.disposedValue = True
        End Sub

        ' This code added by Visual Basic to correctly implement the disposable pattern.
        Public Sub Dispose() Implements IDisposable.Dispose
            ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub
#End Region

    End Class

    ''' <summary>
    ''' Shared registry of all blocks. It also caches each factor's calculation script by factor ID
    ''' and adds user factors read from files into the blocks of their owner factors.
    ''' </summary>
    Public Class TBlockManager
        Implements IDisposable

        ''' <summary>
        ''' Handed to every TBlock it creates, and through them to every factor.
        ''' </summary>
        Private FQuery As TADOQuery
        ''' <summary>
        ''' 要素ブロックリスト
        ''' </summary>
        Private FBlockList As List(Of TBlock)
        ''' <summary>
        ''' 要素の入力項目毎に演算スクリプトを保持する
        ''' </summary>
        ''' <remarks>入力項目毎の演算スクリプトを保持する</remarks>
        Private FFactorCalcScript As SortedList(Of String, String)

        ''' <summary>
        ''' The constructor is private, so the only way to get a manager is the shared GetInstance.
        ''' </summary>
        Private Sub New(ByVal Query As TADOQuery)
            'コンストラクタ
            FQuery = Query
            ' Script cache keyed by the factor ID as text. LoadFactorCalcScript fills it one
            ' factor at a time.
            FFactorCalcScript = New SortedList(Of String, String)
        End Sub

        ''' <summary>
        ''' 要素ブロックリスト取得
        ''' </summary>

        Private Sub LoadBlockList()

            Dim DockIn As CarryValue.TBehavior
            Dim DockOut As CarryValue.TBehavior

            FQuery.DatasetClear() 'クエリクリア
            FQuery.SQLClear() 'SQLクリア

            FQuery.SQL = "select mmb_cd, mmb_name, mmb_docking_in, mmb_docking_out, mmb_image, mmb_note" '要素ブロック取得
            FQuery.SQL = " from m_machine_block"
            FQuery.SQL = " order by mmb_cd"
            FQuery.SetAdapter()
            FQuery.Open()
            FBlockList = New List(Of TBlock) 'ブロックリストにブロック生成

            For Each ROW As DataRow In FQuery.DataTable.Rows

                With ROW
                    ' A docking flag of 0 means rolling and any other integer means straight.
                    ' Integer.Parse throws on DBNull or text that is not a number, which stops the
                    ' whole load.
                    If Integer.Parse(.Item("mmb_docking_in")) = 0 Then
                        DockIn = CarryValue.TBehavior.tbRolling
                    Else
                        DockIn = CarryValue.TBehavior.tbStraight
                    End If

                    If Integer.Parse(.Item("mmb_docking_out")) = 0 Then
                        DockOut = CarryValue.TBehavior.tbRolling
                    Else
                        DockOut = CarryValue.TBehavior.tbStraight
                    End If

                    ' By the select order, Item(0) is mmb_cd and Item(1) is mmb_name.
                    FBlockList.Add(New TBlock(Integer.Parse(.Item(0)), .Item(1).ToString, DockIn, DockOut, .Item(4).ToString, FQuery, .Item("mmb_image").ToString))

                End With

            Next

            ' The query is cleared after the read so blocks and factors can reuse it.
            FQuery.DatasetClear()
            FQuery.SQLClear()

        End Sub

        ''' <summary>
        ''' 入力項目毎の演算スクリプトをDBより取得する
        ''' </summary>
        ''' <param name="FactorID">要素ID</param>
        ''' <remarks>求心速度(m/s)を求める演算スクリプトを取得する場合、要素ID=92とする</remarks>
        Private Function LoadFactorCalcScript(ByVal FactorID As Integer) As String
            Dim ScriptList As New List(Of String)

            ' There is no Catch: a failing query propagates to the caller of GetFactorCalcScript
            ' and nothing is cached for that factor.
            Try
                FQuery.DatasetClear()
                FQuery.SQLClear()

                'm_machine_calc_valueの__cd_の昇順に格納する必要がある
                FQuery.SQL = "SELECT mcv_value "
                FQuery.SQL = "FROM t_machine_element INNER JOIN m_machine_calc_value ON t_machine_element.tme_cd = m_machine_calc_value.mcv_tme_cd "
                FQuery.SQL = "WHERE t_machine_element.tme_cd=? "
                ' mcv_cd order is the order in which the script lines must run, as the comment
                ' above requires.
                FQuery.SQL = "ORDER BY m_machine_calc_value.mcv_cd"
                FQuery.SetAdapter()
                FQuery.SetParam.SelectCommand.Parameters.Add("@t_machine_element.tme_cd", OleDb.OleDbType.VarChar).Value = FactorID.ToString()
                FQuery.Open()

                For I As Integer = 0 To FQuery.DataTable.Rows.Count - 1
                    ScriptList.Add(FQuery.DataTable.Rows(I)("mcv_value").ToString())
                Next

                FQuery.DatasetClear()
                FQuery.SQLClear()

                ' Lines are joined with CRLF, the same separator CalcCarryData splits on. Rows
                ' "a=1" and "b=a*2" become "a=1" CRLF "b=a*2". A factor with no rows yields an
                ' empty string, which is cached as well.
                LoadFactorCalcScript = String.Join(vbCrLf, ScriptList)
                ' SortedList.Add throws on a duplicate key. This line is only reached from
                ' GetFactorCalcScript after the key has been found absent.
                FFactorCalcScript.Add(FactorID.ToString(), LoadFactorCalcScript)

            Finally
                ScriptList.Clear()
            End Try

        End Function

        ''' <summary>
        ''' FFctorCalcScriptプロパティから対象のキーの演算スクリプトを取得する
        ''' </summary>
        ''' <param name="FactorID">要素ID</param>
        ''' <remarks>求心速度(m/s)を求める演算スクリプトを取得する場合、要素ID=92とする</remarks>
        Public Function GetFactorCalcScript(ByVal FactorID As Integer) As String
            Dim ListIndex As Integer
            Dim ScriptValue As String = ""

            ' IndexOfKey returns -1 for an uncached ID. The first call for factor 92 queries the
            ' database and caches the key "92"; later calls read the cache with no query.
            ListIndex = FFactorCalcScript.IndexOfKey(FactorID.ToString())
            If ListIndex = -1 Then
                Return LoadFactorCalcScript(FactorID)
            Else
                FFactorCalcScript.TryGetValue(FactorID.ToString(), ScriptValue)
                Return ScriptValue
            End If
        End Function

        ''' <summary>
        ''' Query is only used on the first call. Later calls ignore their argument and return the
        ''' existing manager.
        ''' </summary>
        Public Shared Function GetInstance(ByVal Query As TADOQuery) As TBlockManager

            If IsNothing(FBlockManager) Then
                FBlockManager = New TBlockManager(Query)
            End If

            Return FBlockManager

        End Function
        ''' <summary>
        ''' Loads on first use and returns the live list shared with the other lookups.
        ''' </summary>
        Public Function GetBlockList() As List(Of TBlock)

            If IsNothing(FBlockList) Then
                LoadBlockList()
            End If

            Return FBlockList

        End Function
        Public Function IsAttachable(ByVal OutBlock As TBlock, ByVal InBlock As TBlock) As Boolean

            ' Or evaluates both IsNothing tests, which is harmless here. A missing block on either
            ' side means not attachable.
            If IsNothing(OutBlock) Or IsNothing(InBlock) Then
                Return False
            End If

            ' Rolling out into rolling in gives True; straight out into rolling in gives False.
            ' The motor's placeholder block has rolling on its outgoing side.
            If OutBlock.DockingOut = InBlock.DockingIn Then
                Return True
            End If

            Return False

        End Function
        ''' <summary>
        ''' Returns the first block with this code in mmb_cd order, or Nothing.
        ''' </summary>
        Public Function GetBlock(ByVal ID As Integer) As TBlock

            If IsNothing(FBlockList) Then
                LoadBlockList()
            End If

            For I As Integer = 0 To FBlockList.Count - 1
                Dim B As TBlock = FBlockList(I)
                If B.ID = ID Then
                    Return B
                End If
            Next

            Return Nothing

        End Function
        ''' <summary>
        ''' Asks each block in turn, and each block loads its own factors when first asked. One
        ''' lookup can therefore run a query for every block searched before the match is found.
        ''' </summary>
        Public Function GetFactor(ByVal FactorID As Integer) As TFactor

            If IsNothing(FBlockList) Then
                LoadBlockList()
            End If

            For I As Integer = 0 To FBlockList.Count - 1
                Dim B As TBlock = FBlockList(I)
                Dim F As TFactor = B.GetFactor(FactorID)
                If Not IsNothing(F) Then
                    Return F
                End If
            Next

            Return Nothing

        End Function
        ''' <summary>
        ''' The caption comparison inside TBlock.GetFactorName is case-insensitive. User factors
        ''' already added to blocks are searched along with database factors.
        ''' </summary>
        Public Function GetFactorName(ByVal FactorName As String) As TFactor

            If IsNothing(FBlockList) Then
                LoadBlockList()
            End If

            For I As Integer = 0 To FBlockList.Count - 1
                Dim B As TBlock = FBlockList(I)
                Dim F As TFactor = B.GetFactorName(FactorName)
                If Not IsNothing(F) Then
                    Return F
                End If
            Next

            Return Nothing

        End Function
        Public Sub LoadUserFactor(ByVal UserFactorFileDir As String, ByVal UserFactorImageDir As String)

            ' User factors are removed from every block first, so calling this again replaces them
            ' instead of adding duplicates.
            For I As Integer = 0 To GetBlockList.Count - 1
                Dim B As TBlock = GetBlockList(I)
                B.ClearUserFactor()
            Next
            Dim FileList As List(Of String) = New List(Of String)

            Try
                EnumFiles(FileList, UserFactorFileDir)
                If FileList.Count = 0 Then Exit Sub

                For I As Integer = 0 To FileList.Count - 1
                    ' The file's position in the list is passed as the factor ID, which Load
                    ' offsets by 100000. The order of files therefore decides the user factor IDs.
                    Dim UF As TUserFactor = TUserFactor.Load(FileList(I), I, FQuery, UserFactorImageDir)
                    If Not IsNothing(UF) Then

                        ' The user factor goes into the block of its owner factor through the live
                        ' Factors list.
                        UF.Block.Factors.Add(UF)

                    End If
                Next

            Catch ex As Exception
                ' TUserFactor.Load catches its own errors inside its Try, so this handler mostly
                ' reports failures to list the directory, such as a missing folder. Any file not
                ' yet processed is then skipped.
                MessageBox.Show(ex.Message, "Block.vb.TBlockManager.LoadUserFactor")
            Finally
                FileList.Clear()
                FileList = Nothing
            End Try

        End Sub

        Private Sub EnumFiles(ByVal FileList As List(Of String), ByVal UserFactorFileDir As String)

            ' Only the top directory is searched, using the pattern "*" followed by the user
            ' factor extension.
            Dim Files() As String = System.IO.Directory.GetFiles(UserFactorFileDir, "*" + FormMain.DirUserFactorExt)
            For Each FileName As String In Files

                FileList.Add(FileName)

            Next

        End Sub

        ''' <summary>
        ''' Passes the refresh on to every block, which loads each block's factors if they are not
        ''' loaded yet.
        ''' </summary>
        Public Sub UpdateUserFactorImage()

            For I As Integer = 0 To GetBlockList.Count - 1
                Dim B As TBlock = GetBlockList(I)
                B.UpdateUserFactorImage()
            Next

        End Sub

#Region "IDisposable Support"
        Private disposedValue As Boolean ' To detect redundant calls

        ' IDisposable
        Protected Overridable Sub Dispose(ByVal disposing As Boolean)
            If Not Me.disposedValue Then
                If disposing Then

                    If Not IsNothing(FBlockList) Then

                        For Each B As TBlock In FBlockList
                            If Not IsNothing(B) Then B.Dispose()
                        Next
                        FBlockList.Clear()
                    End If

                    ' Dropping the cached scripts means a later GetFactorCalcScript would query
                    ' again.
                    FFactorCalcScript.Clear()

                End If

                ' Same second pass as in TBlock: it only has work to do when called with disposing
                ' False.
                If Not IsNothing(FBlockList) Then

                    For Each B As TBlock In FBlockList
                        If Not IsNothing(B) Then B.Dispose()
                    Next
                    FBlockList.Clear()
                End If

                FFactorCalcScript.Clear()

            End If
            Me.disposedValue = True
        End Sub

        ' This code added by Visual Basic to correctly implement the disposable pattern.
        Public Sub Dispose() Implements IDisposable.Dispose
            ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub
#End Region

    End Class

    ''' <summary>
    ''' A single machine element. It keeps its pictures, its lazily loaded input items, its
    ''' calculation-script lookup and the outputs of its last calculation.
    ''' </summary>
    Public Class TFactor
        Implements IDisposable

        Protected FID As Integer
        Public ReadOnly Property ID() As Integer
            Get
                Return FID
            End Get
        End Property
        Protected FCaption As String
        Public ReadOnly Property Caption() As String
            Get
                Return FCaption
            End Get
        End Property
        ''' <summary>
        ''' Owning block. User factors read it from their owner to decide which block they join.
        ''' </summary>
        Protected FBlock As TBlock

        ''' <summary>
        ''' Default Factor Image which is used when the factor is of normal type
        ''' </summary>
        Protected FPicture As Image
        ''' <summary>
        ''' Default Selected Factor Image which is used when normal type factor is seleted
        ''' </summary>
        Protected FSelectedPicture As Image
        ''' <summary>
        ''' Default draged Factor Image which is used when the normal type factor is draged 
        ''' </summary>
        Protected FDragedPicture As Image
        ''' <summary>
        '''　Gear type Factor Image
        ''' </summary>        
        Protected FGearPicture As Image
        ''' <summary>
        '''　Selected Gear type Factor Image
        ''' </summary>        
        Protected FSelectedGearPicture As Image
        ''' <summary>
        '''　Draged Gear type Factor Image
        ''' </summary>        
        Protected FDragedGearPicture As Image
        ''' <summary>
        ''' Gear pump factor image when the gear type is normal
        ''' </summary>
        Protected FGPPicture As Image
        ''' <summary>
        ''' Gear pump factor image when the gear is selected
        ''' </summary>
        Protected FGPSelectedPicture As Image
        ''' <summary>
        ''' Gear motor factor image when the gear is normal
        ''' </summary>        
        Protected FGVPicture As Image
        ''' <summary>
        ''' Gear motor factor image when it is selected
        ''' </summary>        
        Protected FGVSelectedPicture As Image
        ''' <summary>
        ''' Gear motor factor for spur factor image
        ''' </summary>
        Protected FGV2Picture As Image
        ''' <summary>
        ''' Gear motor factor for spur factor image when it is selected
        ''' </summary>
        Protected FGV2SelectedPicture As Image
        ''' <summary>
        ''' Gear motor factor BK Version image
        ''' </summary>
        Protected FKVPicture As Image
        ''' <summary>
        ''' Gear motor factor BK Version image when it is selected
        ''' </summary>
        Protected FKVSelectedPicture As Image


        Protected FNote As String
        Protected FQuery As TADOQuery

        ''' <summary>
        ''' The file paths kept next to the pictures. TUserFactor.Load copies them from an owner
        ''' factor when a user image is missing.
        ''' </summary>
        Protected FImageFile As String

        Protected FSelectedImageFile As String
        Protected FDragedImageFile As String
        Protected FGearImageFile As String
        Protected FGearSelectedImageFile As String
        Protected FDragedGearImageFile As String
        ''' <summary>
        ''' These extra file names are filled only by the TMotorFactor constructor.
        ''' </summary>
        Protected GPImageFile As String
        Protected SelectedGPImageFile As String
        Protected GVImageFile As String
        Protected SelectedGVImageFile As String
        Protected GV2ImageFile As String
        Protected SelectedGV2ImageFile As String
        Protected KVImageFile As String
        Protected SelectedKVImageFile As String

        ''' <summary>
        ''' 要素に対する入力項目リスト
        ''' </summary>
        ''' <remarks>入力項目の順序は、dbのm_tmp_Inputと同一で設定される</remarks>
        Protected FInputDataList As List(Of InputData.TCustomInputData)

        ''' <summary>
        ''' True when the element's tme_behavior is 1, set in TFactorMaker.
        ''' </summary>
        Protected FVerticality As Boolean

        ''' <summary>
        ''' 外力要素かを設定する
        ''' </summary>
        ''' <remarks>外力要素の場合に参照、演算、入力などの動作を制御する</remarks>
        Protected FExternalForceFactor As Boolean

        ''' <summary>
        '''要素入力画面の振分区分グリッド(左右)ColunmDataクラス管理
        ''' </summary>
        ''' <remarks>
        ''' モータ３種の内「Grid1ColumnData(0)」「Grid1ColumnData(1) フラグ用」
        ''' </remarks>
        Protected FExternalForceColData As ArrayList

        ''' <summary>
        ''' Goes through the overridable GetPicture so TMotorFactor can choose a picture based on
        ''' its motor.
        ''' </summary>
        Public ReadOnly Property Picture() As System.Drawing.Image
            Get
                Return GetPicture()
            End Get
        End Property
        Public ReadOnly Property SelectedPicture() As System.Drawing.Image
            Get
                Return GetSelectedPicture()
            End Get
        End Property
        ''' <summary>
        ''' Read straight from the field, so no subclass can change which dragged picture is shown.
        ''' </summary>
        Public ReadOnly Property DragedPicture() As System.Drawing.Image
            Get
                Return FDragedPicture
            End Get
        End Property
        Public ReadOnly Property DragedGearPicture() As System.Drawing.Image
            Get
                Return FDragedGearPicture
            End Get
        End Property
        Public ReadOnly Property Verticality() As Boolean
            Get
                Return FVerticality
            End Get
        End Property

        Public ReadOnly Property Note() As String
            Get
                Return FNote
            End Get
        End Property
        Public ReadOnly Property Block() As TBlock
            Get
                Return FBlock
            End Get
        End Property
        Public ReadOnly Property ImageFile() As String
            Get
                Return FImageFile
            End Get
        End Property
        Public ReadOnly Property SelectedImageFile() As String
            Get
                Return FSelectedImageFile
            End Get
        End Property
        Public ReadOnly Property DragedImageFile() As String
            Get
                Return FDragedImageFile
            End Get
        End Property
        ''' <summary>
        ''' 外力要素使用済みのPartかを返す
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property Part() As Boolean
            Get
                ' The answer depends on input items that are already loaded; see IsPart.
                Return IsPart()
            End Get
        End Property
        ''' <summary>
        ''' 要素が外力要素であることを返す
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property IsExternalForceFactor() As Boolean
            Get
                Return FExternalForceFactor
            End Get
        End Property
        ''' <summary>
        ''' 要素の演算スクリプトを返す
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property Formula() As String
            Get
                ' The first read for an ID may query the database. After that the manager serves
                ' the script from its cache.
                Return GetFormula()
            End Get
        End Property
        ''' <summary>
        ''' 出力した受渡し値を格納するリスト
        ''' </summary>
        ''' <remarks></remarks>
        Protected FCarryValueList As Dictionary(Of String, String)

        Public ReadOnly Property CarryValueList() As Dictionary(Of String, String)
            Get
                ' Live dictionary, rebuilt by every CalcCarryData call. Callers that keep a
                ' reference see it change.
                Return FCarryValueList
            End Get
        End Property

        ''' <summary>
        ''' Pictures come through the shared cache, so factors that name the same file share one
        ''' Image instance.
        ''' </summary>
        Public Sub New(ByVal ID As Integer, ByVal Caption As String, ByVal Block As TBlock, ByVal ImageFile As String, ByVal SelectedImageFile As String, ByVal DragedImageFile As String, ByVal Verticality As Boolean, ByVal Note As String, ByVal Query As TADOQuery, Optional ByVal ExternalForce As Boolean = False)
            FID = ID
            FCaption = Caption
            FBlock = Block
            FNote = Note
            FQuery = Query
            FImageFile = ImageFile
            FSelectedImageFile = SelectedImageFile
            FDragedImageFile = DragedImageFile

            FVerticality = Verticality
            FExternalForceFactor = ExternalForce

            ' Starts empty. Only CalcCarryData fills it.
            FCarryValueList = New Dictionary(Of String, String)

            LoadImageFile(ImageFile)
            LoadSelectedImageFile(SelectedImageFile)
            LoadDragedImageFile(FDragedImageFile)

            ' An empty list means "not loaded yet" to the lazy accessors below.
            FInputDataList = New List(Of InputData.TCustomInputData)

        End Sub

        Protected Sub LoadImageFile(ByVal FileName As String)

            ' Returns Nothing when the file does not exist, so FPicture may stay empty.
            FPicture = TFactorImage.GetInstance().GetPicture(FileName)

        End Sub
        Protected Sub LoadSelectedImageFile(ByVal FileName As String)

            FSelectedPicture = TFactorImage.GetInstance().GetPicture(FileName)

        End Sub
        Protected Sub LoadDragedImageFile(ByVal FileName As String)

            FDragedPicture = TFactorImage.GetInstance().GetPicture(FileName)

        End Sub
        Protected Sub LoadDragedGearImageFile(ByVal FileName As String)

            FDragedGearPicture = TFactorImage.GetInstance().GetPicture(FileName)

        End Sub
        'var input data is defined as private while in rentuen new  
        'data is passed by refer, Else it is return Var  
        Protected Friend Function GetInputDataList() As List(Of InputData.TCustomInputData)

            'Add[12-07-2012]
            If FInputDataList.Count = 0 Then
                'End Add
                LoadInputDataList()
            End If
            ' Returns the list itself, so changes callers make to items, such as CalcValue edits,
            ' are kept. LoadInputDataList always appends a memo entry, so the count is never 0
            ' after a load and loading happens once unless the list is cleared.
            Return FInputDataList

        End Function

        ''' <summary>
        ''' Base version just returns the stored picture; TMotorFactor overrides it.
        ''' </summary>
        Protected Overridable Function GetPicture() As System.Drawing.Image

            Return FPicture

        End Function
        Protected Overridable Function GetSelectedPicture() As System.Drawing.Image

            Return FSelectedPicture

        End Function
        ''' <summary>
        ''' ※既存関数 TF改
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Protected Function IsPart() As Boolean

            ' Reads FInputDataList directly without loading it, so it returns False until input
            ' items exist. The first external-force entry decides the result: ItemIndex 0 gives
            ' False and any other value gives True.
            Dim InputData As InputData.TCustomInputData
            Dim ExternalForce As InputData.TExternalForceInputData
            Dim FlagPart As Boolean = False

            For I As Integer = 0 To FInputDataList.Count - 1
                InputData = FInputDataList(I)
                If TypeOf InputData Is InputData.TExternalForceInputData Then
                    ExternalForce = CType(InputData, InputData.TExternalForceInputData)
                    If ExternalForce.ItemIndex = 0 Then 'Changed[15-08-2012]
                        FlagPart = False
                    Else
                        FlagPart = True 'add [15-08-2012]
                    End If
                    Return FlagPart
                End If
            Next
            Return FlagPart

        End Function

        Protected Overridable Function GetFormula() As String

            'Get Factor ID to retrieve formula from database
            Dim FactorID As Integer = GetInputDataFactorID()
            ' Goes through GetInputDataFactorID, so TMotorFactor, which returns 10, runs element
            ' 10's script. TUserFactor skips this method by overriding GetFormula.
            Return FBlockManager.GetFactorCalcScript(FactorID)

        End Function

        ''' <summary>
        ''' Element ID used for both the input-item query and the script lookup. Subclasses override
        ''' it to borrow another element's definitions.
        ''' </summary>
        Protected Overridable Function GetInputDataFactorID() As Integer
            Return FID
        End Function
        ''' <summary>
        '''要素入力画面の振分区分グリッド(左右)ColunmDataクラス作成(モータ専用)
        ''' </summary>
        ''' <remarks>
        ''' 要素の基本クラスにてインスタンス生成する
        ''' </remarks>
        Protected Sub LoadExternalForceColData()

            ' Created once, with exactly two entries at indexes 0 and 1. SetStatus reads back the
            ' same two positions.
            If IsNothing(FExternalForceColData) Then
                FExternalForceColData = New ArrayList
                FExternalForceColData.Add(New InputPatternGridData.TExternalForceColData) 'Add[06-06-2013] Grid1ColumnData左入力項目用
                FExternalForceColData.Add(New InputPatternGridData.TExternalForceColData) 'Add[06-06-2013] Grid1ColumnData左入力項目用
            End If

        End Sub

        Public Overridable Function Clone() As TFactor

            ' Always builds a plain TFactor, even when called on a TMotorFactor. Pictures are
            ' fetched again through the cache, and carry values and external-force column data are
            ' not copied.
            Clone = New TFactor(FID, FCaption, FBlock, FImageFile, FSelectedImageFile, FDragedImageFile, FVerticality, FNote, FQuery, FExternalForceFactor)
            ' Input items are cloned one by one. If the source list was never loaded, the clone
            ' starts empty and loads on demand.
            For I As Integer = 0 To FInputDataList.Count - 1

                Dim ID As InputData.TCustomInputData = FInputDataList(I)
                Clone.FInputDataList.Add(ID.Clone())

            Next

        End Function
        ''' <summary>
        ''' This function calculates the Values given as Input to Each factor
        ''' </summary>
        ''' <param name="CarryData">List of carryValues</param>
        ''' <remarks></remarks>
        Public Sub CalcCarryData(ByVal CarryData As Dictionary(Of String, String))

            ' Ensures input items exist before the script is assembled, so a never-opened factor
            ' still contributes its inputs.
            If FInputDataList.Count = 0 Then
                LoadInputDataList()
            End If
            Dim InputData As InputData.TInputData
            Dim Unit As String
            Dim Symbol As String
            Dim FormulaInput As List(Of String)
            Dim Code As Utility.IVBScript
            Dim OutList As List(Of String)
            Dim Value As String
            ' Collects one VBScript program, built in this order: physical constants, renamed
            ' carry values, individual inputs, then the formula.
            Dim StrBuf As New System.Text.StringBuilder

            Try

                'Log Start: factor Name
                'ログ開始要素名、計算前パラメータ「要素：モータ1」
                CalcDischarge.TCalcDischarge.Get_().CarryValueLog.Add("要素名=" + FCaption)

                'Add[20-11-2012] Log [physical constants]
                '物理定数
                CalcDischarge.TCalcDischarge.Get_().CarryValueLog.Add("物理定数")

                ' Physical constants are written first, so any later line that assigns the same
                ' name replaces their value.
                For I As Integer = 0 To PhysicalConstant.FPhysicalConstant.Count() - 1 'Changed[12-04-2013]

                    Symbol = PhysicalConstant.FPhysicalConstant.Names(I)
                    Value = PhysicalConstant.FPhysicalConstant.Value(Symbol)


                    'Changed[19-11-2012] Log[physical constants]
                    StrBuf.AppendLine(Symbol + "=" + Value)
                    'Log[19-11-2012]
                    CalcDischarge.TCalcDischarge.Get_().CarryValueLog.Add(Symbol + "=" + Value)
                Next

                'Add[20-11-2012] Log [carryValues] 受け渡し入力
                'Log[CarryValues]（変数名（記号）ごとに計算前パラメータ「前要素：ID名（モータ２）」、前要素単位）

                CalcDischarge.TCalcDischarge.Get_().CarryValueLog.Add("受け渡し入力")

                For I As Integer = 0 To CarryData.Count - 1
                    Symbol = CarryData.Keys(I)

                    Dim CarryValues As String = ""
                    CarryData.TryGetValue(Symbol, CarryValues)
                    Value = CarryValues

                    Symbol = VariableInToOut(Symbol)
                    ' Each carry value is parsed again and reformatted. Text that is not a number
                    ' becomes 0, so "Vout"="1" is written as a line like Vin=1 and "abc" is
                    ' written as 0.
                    Value = Utility.TFormater.Input.FloatToStr(Utility.TFormater.Output().StrToFloatDef(Value, 0))
                    StrBuf.AppendLine(Symbol + "=" + Value)

                    'Log[19-11-2012]
                    CalcDischarge.TCalcDischarge.Get_().CarryValueLog.Add(Symbol + "=" + Value)
                Next

                'Changed[20-11-2012] Log [individual inputs] 個別入力 
                '個別入力項目
                CalcDischarge.TCalcDischarge.Get_().CarryValueLog.Add("個別入力")

                For I As Integer = 0 To FInputDataList.Count - 1

                    ' Only TInputData items contribute variables. Calculated, memo and
                    ' external-force entries are skipped.
                    If TypeOf FInputDataList(I) Is InputData.TInputData Then

                        InputData = CType(FInputDataList(I), InputData.TInputData)
                        Symbol = InputData.Symbol
                        ' The stored calculation value is used, not a displayed value.
                        Value = Utility.TFormater.Input.FloatToStr(InputData.CalcValue)
                        StrBuf.AppendLine(Symbol + "=" + Value)

                        'Log[19-11-2012] Symbol It is changed to Caption
                        If IsNothing(InputData.CalcMeasure) Then
                            Unit = ""
                        Else
                            Unit = InputData.CalcMeasure.Caption
                        End If
                        'Added [11-06-2013] to Display caption on ResultSummary Factor Input Tab
                        OutList = New List(Of String)
                        OutList.Add(Symbol)
                        OutList.Add(Value)
                        OutList.Add(Unit)
                        OutList.Add(InputData.Caption)
                        ' The log line has the form symbol=value, then the unit, then the caption
                        ' in brackets. An item with no measure gets an empty unit.
                        CalcDischarge.TCalcDischarge.Get_().CarryValueLog.Add(Utility.TFormater.Output().Format("{0}={1}{2}({3})", OutList))


                    End If

                Next


                'Log [formula]   
                '計算式（要素モータのCSV記号7つorVB記号14つ）「変数計算表のまま記載」
                CalcDischarge.TCalcDischarge.Get_().CarryValueLog.Add("計算式")

                FormulaInput = New List(Of String)
                ' Split on CRLF, the separator LoadFactorCalcScript joined with, so each stored
                ' row is logged as its own line.
                FormulaInput.AddRange(Split(GetFormula, vbCrLf))

                For I As Integer = 0 To FormulaInput.Count - 1
                    StrBuf.AppendLine(FormulaInput(I))
                    CalcDischarge.TCalcDischarge.Get_().CarryValueLog.Add(FormulaInput(I))
                Next

                Code = Utility.TVBScript.GetScript
                ' Statements run from top to bottom, so the formula can read every name written
                ' before it, including the renamed "…in" carry values.
                Code.ExecuteStatement(StrBuf.ToString())


                ' Cleared only after the script has run. If anything earlier throws, the outputs
                ' of the previous calculation remain.
                FCarryValueList.Clear()

                ' Only names the script defined are kept. These are the same twelve names that
                ' GetDefaultCarryData seeds and VariableInToOut renames.
                If Not IsNothing(Code.Eval("WAout")) Then
                    FCarryValueList.Add("WAout", Code.Eval("WAout"))
                End If


                If Not IsNothing(Code.Eval("WJout")) Then
                    FCarryValueList.Add("WJout", Code.Eval("WJout"))
                End If

                If Not IsNothing(Code.Eval("Uout")) Then
                    FCarryValueList.Add("Uout", Code.Eval("Uout"))
                End If

                If Not IsNothing(Code.Eval("Hout")) Then
                    FCarryValueList.Add("Hout", Code.Eval("Hout"))
                End If
                If Not IsNothing(Code.Eval("Fout")) Then
                    FCarryValueList.Add("Fout", Code.Eval("Fout"))
                End If
                If Not IsNothing(Code.Eval("Vout")) Then
                    FCarryValueList.Add("Vout", Code.Eval("Vout"))
                End If
                If Not IsNothing(Code.Eval("JLout")) Then
                    FCarryValueList.Add("JLout", Code.Eval("JLout"))
                End If
                If Not IsNothing(Code.Eval("TFout")) Then
                    FCarryValueList.Add("TFout", Code.Eval("TFout"))
                End If
                If Not IsNothing(Code.Eval("TUout")) Then
                    FCarryValueList.Add("TUout", Code.Eval("TUout"))
                End If
                If Not IsNothing(Code.Eval("THout")) Then
                    FCarryValueList.Add("THout", Code.Eval("THout"))
                End If
                If Not IsNothing(Code.Eval("Aout")) Then
                    FCarryValueList.Add("Aout", Code.Eval("Aout"))
                End If
                If Not IsNothing(Code.Eval("Bout")) Then
                    FCarryValueList.Add("Bout", Code.Eval("Bout"))
                End If
            Catch ex As Exception
                ' The error is shown but not thrown again, so the caller continues with whatever
                ' FCarryValueList holds.
                MsgBox("TFactor.CalcCarryData: " + ex.Message)
            Finally
                StrBuf.Clear()
            End Try

            ' Log[Carryvalues] (variable name（storehouse）every time calculation before parameter「 before element：ID name（motor 2）」，the before element unit)

            CalcDischarge.TCalcDischarge.Get_().CarryValueLog.Add("受け渡し出力")

            ' The output log is written even after a failure, listing the previous or partial
            ' outputs.
            Dim List As List(Of String) = New List(Of String)
            For Each Data As KeyValuePair(Of String, String) In FCarryValueList
                If Data.Value Is Nothing Then
                    List.Add(Data.Key.ToString)
                Else
                    List.Add(Data.Key + "=" + Data.Value)
                End If
            Next
            CalcDischarge.TCalcDischarge.Get_().CarryValueLog.AddRange(List)

        End Sub

        ''' <summary>
        ''' Returns the default carry data
        ''' </summary>
        ''' <remarks></remarks>
        Public Shared Function GetDefaultCarryData() As Dictionary(Of String, String)

            ' A new dictionary on every call: Vout is 1 and the other eleven are 0. The first
            ' factor in a chain therefore sees Vin=1 and zeros for the rest.
            GetDefaultCarryData = New Dictionary(Of String, String)
            GetDefaultCarryData.Clear()
            GetDefaultCarryData.Add("Vout", "1")
            GetDefaultCarryData.Add("WAout", "0")
            GetDefaultCarryData.Add("WJout", "0")
            GetDefaultCarryData.Add("Uout", "0")
            GetDefaultCarryData.Add("Hout", "0")
            GetDefaultCarryData.Add("Fout", "0")
            GetDefaultCarryData.Add("JLout", "0")
            GetDefaultCarryData.Add("TFout", "0")
            GetDefaultCarryData.Add("TUout", "0")
            GetDefaultCarryData.Add("THout", "0")
            GetDefaultCarryData.Add("Aout", "0")
            GetDefaultCarryData.Add("Bout", "0")

        End Function
        ''' <summary>
        ''' Doc is declared Optional but is used at once, so callers must pass it. Writes one factor
        ''' element holding the ID and the input data, plus external-force data when used.
        ''' </summary>
        Public Overridable Sub SaveStatus(ByVal Node As XmlElement, Optional ByVal Doc As XmlDocument = Nothing)

            'factor
            Dim E As XmlElement = Doc.CreateElement(XML_CONST.XML_FACTOR)
            Node.AppendChild(E)

            'ID
            Dim E1 As XmlElement = Doc.CreateElement(XML_CONST.XML_FACTOR_ID)
            Dim T As XmlText = Doc.CreateTextNode(FID.ToString())
            E1.AppendChild(T)
            E.AppendChild(E1)

            '入力項目
            Dim E2 As XmlElement = Doc.CreateElement(XML_CONST.XML_FACTOR_DATA)
            E.AppendChild(E2)
            'セッティング部始点
            Dim ID As InputData.TCustomInputData
            ' Writes only items that are already loaded. A factor whose inputs were never loaded
            ' produces an empty data element.
            For I As Integer = 0 To FInputDataList.Count - 1
                ID = FInputDataList(I)
                ID.SaveStatus(E2, Doc)
            Next

            '└[18-06-2013]Grid1of角形フレーム完成ExternalForce.visio
            If Me.IsExternalForceFactor And Me.IsPart Then

                'Grid1ColumnData用データ作成
                Dim E3 As XmlElement = Doc.CreateElement(XML_CONST.XML_PATTERN_EXTERNAL_FORCE)
                E.AppendChild(E3)

                If IsNothing(FExternalForceColData) Then
                    LoadExternalForceColData()
                End If

                Dim ColData As InputPatternGridData.TExternalForceColData
                For J As Integer = 0 To FExternalForceColData.Count - 1
                    ColData = GetExternalForceColData(J)
                    ColData.SaveStatus(E3, Doc)
                Next

            End If

        End Sub
        ''' <summary>
        ''' Returns False when any plain input that does not allow zero has CalcValue 0. For
        ''' example, an item with AllowZero False and value 0 makes the factor incomplete.
        ''' </summary>
        Public Function IsRequiredValue() As Boolean

            Dim ID As InputData.TInputData
            Dim IDL As List(Of InputData.TCustomInputData) = Me.GetInputDataList

            Dim I As Integer
            For I = 0 To IDL.Count - 1
                ' IDL and FInputDataList are the same list object, so indexing either gives the
                ' same item.
                If TypeOf FInputDataList(I) Is InputData.TInputData Then
                    ID = CType(FInputDataList(I), InputData.TInputData)
                    If Not ID.AllowZero And ID.CalcValue = 0 Then
                        Return False
                    End If
                End If
            Next
            Return True

        End Function
        Public Function GetInputDataCount() As Integer

            'Continue the ID number of factor - Add[12-07-2012]
            If FInputDataList.Count = 0 Then
                'End Add
                LoadInputDataList()
            End If
            ' Loading before counting keeps the count consistent with GetInputData below.
            Return FInputDataList.Count

        End Function
        Public Function GetInputData(ByVal I As Integer) As InputData.TCustomInputData

            'Continue the ID number of factor - Add[12-07-2012]
            If FInputDataList.Count = 0 Then
                'End Add
                LoadInputDataList()
            End If
            ' The index is not checked; a value outside 0 to count-1 throws.
            Return FInputDataList(I)

        End Function

        Public Sub SetStatus(ByVal Node As XmlNode, Optional ByVal Doc As XmlDocument = Nothing)

            ' The element name comparison is case-insensitive here. Any other node aborts the load
            ' with an exception.
            If Node.Name <> XML_CONST.XML_FACTOR Then
                Throw New ApplicationException(XML_CONST.XML_LOAD_EXCEPTION_MESSAGE)
            End If

            'Changed[18-06-2013]
            Dim ColNode As XmlNode                  'Grid1ColumnData用
            Dim PartNode As XmlNode                '角形フレーム完成:Part:要素から独立   外力入力Grid1ColumnData変数

            '項目設定
            Dim ID As InputData.TCustomInputData
            'input data node' is initlaize with "SelectSingleNode" function output
            Dim InputDataNode As XmlNode = Node.SelectSingleNode(XML_CONST.XML_FACTOR_DATA)
            Dim StrID As String
            Dim E As XmlElement
            Dim N As XmlNode

            'Add[16-09-2012]
            Dim InputDataList As List(Of String)
            Dim x As List(Of InputData.TCustomInputData)
            Dim I As Integer

            ' Without a data node the current input values are left untouched.
            If Not IsNothing(InputDataNode) Then
                'Chang[21-09-2012]
                x = New List(Of InputData.TCustomInputData)
                InputDataList = New List(Of String)
                Try

                    ' Takes a snapshot of the current items and their IDs, loading them first if
                    ' needed.
                    For I = 0 To Me.GetInputDataCount - 1
                        ID = Me.GetInputData(I)
                        x.Add(ID)
                        InputDataList.Add(ID.ID.ToString())
                    Next

                    ' Saved values are matched by position, not looked up by ID. Child 2 is
                    ' applied only if item 2 has the same ID; otherwise it is skipped. Skipped or
                    ' non-element children still use up an index.
                    For I = 0 To InputDataNode.ChildNodes.Count - 1

                        N = InputDataNode.ChildNodes(I)

                        If N.Name <> XML_CONST.XML_FACTOR_DATA_VALUE Then
                            Continue For
                        End If
                        E = TryCast(N, XmlElement)
                        If IsNothing(E) Then
                            Continue For
                        End If
                        If E.HasAttribute(XML_CONST.XML_FACTOR_DATA_ID) Then
                            StrID = E.GetAttribute(XML_CONST.XML_FACTOR_DATA_ID).ToString
                        Else
                            Continue For 'Add[12-07-2012]
                        End If
                        ' If the file has more children than there are current items,
                        ' InputDataList(I) throws. The message is shown and the remaining children
                        ' are not read.
                        If InputDataList(I) <> StrID Then 'Changed[20-09-2012]
                            Continue For
                        End If
                        ID = x(I)
                        ID.SetStatus(N, Doc)
                    Next
                Catch ex As Exception
                    MsgBox("Tfactor.SetStatus: " + ex.Message)
                Finally
                    InputDataList.Clear()
                    x.Clear()
                End Try
            End If
            'Added[18-06-2013]若きﾌｧｲﾙ問題点  要素から独立
            If Me.IsExternalForceFactor And Me.IsPart Then 'true then only 

                'Grid1ColumnData用要素「ExternalForce」を読込む
                PartNode = Node.SelectSingleNode(XML_CONST.XML_PATTERN_EXTERNAL_FORCE)

                If Not IsNothing(PartNode) Then

                    ' Only the first two children are read, one for each of the two column data
                    ' entries.
                    For J As Integer = 0 To 1
                        ColNode = PartNode.ChildNodes.Item(J)
                        If Not IsNothing(ColNode) Then
                            If ColNode.Name = XML_CONST.XML_PATTERN_EXTERNAL_FORCE_COL Then
                                Dim ColData As InputPatternGridData.TExternalForceColData = Me.GetExternalForceColData(J)

                                ColData.SetStatus(ColNode, Nothing)
                            End If
                        End If
                    Next

                End If

            End If

        End Sub
        ''' <summary>
        ''' 要素入力画面の振分区分グリッド(左右)ColunmDataクラス取得
        ''' </summary>
        ''' <param name="Index"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetExternalForceColData(ByVal Index As Integer) As InputPatternGridData.TExternalForceColData

            Dim ColData As InputPatternGridData.TExternalForceColData = Nothing

            '要素表示条件に振分区分左右が必要な要素かを判断　※制御要素は振分区分がないため外力を使用しない
            If Me.IsExternalForceFactor And Me.IsPart Then

                If IsNothing(FExternalForceColData) Then
                    'ColunmData生成
                    LoadExternalForceColData()

                End If
                ' Index must be 0 or 1; other values throw from the ArrayList. Returns Nothing
                ' when the factor is not an external-force factor in use.
                ColData = FExternalForceColData.Item(Index)

            End If
            Return ColData

        End Function

        ''' <summary>
        ''' Rebuilds the items in this order: database inputs in tmv_cd order, an external-force
        ''' entry when applicable, one memo entry, then calculated items from m_tmp_calc.
        ''' </summary>
        Public Overridable Sub LoadInputDataList()

            'Clear var list , data list 
            For I As Integer = 0 To FInputDataList.Count - 1
                FInputDataList(I) = Nothing
            Next
            ' The list is emptied in place, so references held by callers see the new contents.
            FInputDataList.Clear()

            Dim ListValue As List(Of String)

            ListValue = New List(Of String)

            Try

                FQuery.DatasetClear()
                FQuery.SQLClear()

                FQuery.SQL = "select tmv_cd, tmv_name,tmv_symbol,tmv_start_value,tmv_max_value,tmv_muv_cd, tmv_req_value"
                FQuery.SQL = " FROM t_machine_value INNER JOIN t_machine_value_cross ON t_machine_value.tmv_cd = t_machine_value_cross.mvc_tmv_cd"
                FQuery.SQL = " WHERE t_machine_value_cross.mvc_tme_cd=?"
                FQuery.SQL = " ORDER BY tmv_cd"

                FQuery.SetAdapter()
                ' The ID comes from GetInputDataFactorID, so motors query element 10 and user
                ' factors query their owner element.
                FQuery.SetParam.SelectCommand.Parameters.Add("@t_machine_value_cross.mvc_tme_cd", OleDb.OleDbType.VarChar).Value = GetInputDataFactorID().ToString()
                FQuery.Open()

                For I As Integer = 0 To FQuery.DataTable.Rows.Count - 1

                    With FQuery.DataTable.Rows(I)
                        .BeginEdit() 'Changed[02-05-2013]
                        ' Only the codes are collected here. The items themselves are built after
                        ' the query has been released.
                        ListValue.Add(FQuery.DataTable.Rows(I)("tmv_cd").ToString())
                        .EndEdit()
                    End With
                Next

                ' Cleared before any TInputData is built because GetInputData receives this same
                ' query object.
                FQuery.DatasetClear()
                FQuery.SQLClear()

                For I As Integer = 0 To ListValue.Count - 1
                    'Listvalue item added  with incstance of inputdata class

                    FInputDataList.Add(InputData.TInputData.GetInputData(Integer.Parse(ListValue(I)), FQuery))

                Next

            Catch ex As Exception
                ' After an error the partial list is kept, and the external-force, memo and
                ' calculated entries are still appended.
                MsgBox("Block.vb - TFactor.LoadInputDataList : " + ex.Message)

            Finally
                ListValue.Clear()
                ListValue = Nothing
            End Try

            'Add[11-01-2013] in case of external force factor like weight  factor Add inputdatalist VK = FQX 
            If FExternalForceFactor = True Then
                FInputDataList.Add(New InputData.TExternalForceInputData())
            End If
            'Add[14-06-2013] in case of 共通パラメータ表示（UI3）とExcell一致 'Caption of InputData and all FactorMemo[460-478]row +++++++
            FInputDataList.Add(New InputData.TMemoInputData())

            Dim MeasureManager As Measure.TMeasureManager = Measure.TMeasureManager.GetInstance(FQuery)

            FQuery.DatasetClear()
            FQuery.SQLClear()
            ' This part lies outside the Try, so failures here propagate to the caller.
            FQuery.SQL = "select * from m_tmp_calc where mtc_tme_cd=? order by mtc_cd"

            FQuery.SetAdapter()
            FQuery.SetParam.SelectCommand.Parameters.Add("@mtc_tme_cd", OleDb.OleDbType.VarChar).Value = GetInputDataFactorID().ToString()
            FQuery.Open()
            Dim Measure_ As Measure.TMeasure

            For Each Row As DataRow In FQuery.DataTable.Rows
                With Row
                    .BeginEdit()   'changed due to Bug when authorise mode data was changed[02-05-2013]
                    ' Rows with a missing or empty formula are skipped. Or evaluates both sides,
                    ' and DBNull.ToString gives an empty string, so the length test does not
                    ' throw.
                    If IsDBNull(.Item("mtc_value")) Or .Item("mtc_value").ToString.Length = 0 Then
                        Continue For
                    End If
                    ' The unit is optional; a null code leaves the item with no measure.
                    If IsDBNull(.Item("mtc_muv_cd")) Then
                        Measure_ = Nothing
                    Else
                        Measure_ = MeasureManager.GetMeasure(Integer.Parse(.Item("mtc_muv_cd")))
                    End If
                    'Fixed[10-05-2013]
                    FInputDataList.Add(New InputData.TCalcInputData(.Item("mtc_title").ToString, .Item("mtc_value").ToString, Measure_, MeasureManager))
                    .EndEdit()
                End With
            Next
            FQuery.DatasetClear()
            FQuery.SQLClear()

        End Sub

        ''' <summary>
        ''' Evaluates each calculated item from the plain input values. Each formula must assign a
        ''' variable named Result.
        ''' </summary>
        Public Sub CalcInputData()

            Dim InputData As InputData.TCalcInputData
            Dim InputDataInput As InputData.TInputData

            'Calc Input Data is dependent on Input Data
            Dim CalcList As List(Of InputData.TCalcInputData) = New List(Of InputData.TCalcInputData)
            Dim Count As Integer
            Dim StrBuf As System.Text.StringBuilder = New System.Text.StringBuilder()

            Try
                Count = Me.GetInputDataCount
                Dim OutList As List(Of String)

                For I As Integer = 0 To Count - 1
                    If TypeOf Me.GetInputData(I) Is InputData.TInputData Then 'Check Inputdata type
                        InputDataInput = CType(Me.GetInputData(I), InputData.TInputData)
                        OutList = New List(Of String)
                        'Changed [23-05-2013] add inputDatavlue formatting of the InputDataInput
                        OutList.Add(InputDataInput.Symbol)
                        OutList.Add(Utility.TFormater.Input().FloatToStr(InputDataInput.CalcValue))
                        ' The base script holds only plain inputs, so one calculated item cannot
                        ' see another's Result.
                        StrBuf.AppendLine(Utility.TFormater.Input().Format("{0}={1}", OutList))
                        OutList.Clear()
                    ElseIf TypeOf Me.GetInputData(I) Is InputData.TCalcInputData Then
                        InputData = CType(Me.GetInputData(I), InputData.TCalcInputData)
                        CalcList.Add(InputData)
                    End If
                Next

                For I As Integer = 0 To CalcList.Count - 1
                    Dim Code As Utility.IVBScript = Utility.TVBScript.GetScript()
                    InputData = CalcList(I)

                    ' Each calculated item runs the base script and then its own formula. With the
                    ' base "L=2" and the formula "Result=L*3", its value becomes 6.
                    Code.ExecuteStatement(StrBuf.ToString)
                    Code.ExecuteStatement(InputData.Formula)
                    InputData.Value = Code.Eval("Result")

                Next
            Catch ex As Exception
                ' Errors are shown and the remaining calculated items are left as they were.
                MsgBox("TFactor.CalcInputData: " + ex.Message)
            Finally
                CalcList.Clear()
                StrBuf.Clear()
            End Try

        End Sub

#Region "IDisposable Support"
        Private disposedValue As Boolean ' To detect redundant calls

        ' IDisposable
        Protected Overridable Sub Dispose(ByVal disposing As Boolean)
            ' No resources are released; only the flag is set.
            If Not Me.disposedValue Then
                If disposing Then

                End If

            End If
            Me.disposedValue = True
        End Sub

        ' This code added by Visual Basic to correctly implement the disposable pattern.
        Public Sub Dispose() Implements IDisposable.Dispose
            ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub
#End Region

    End Class

    ''' <summary>
    ''' Shared cache of pictures keyed by full file path, reached through GetInstance.
    ''' </summary>
    Public Class TFactorImage

        ''' <summary>
        ''' Private, so GetInstance is the only way to get an instance.
        ''' </summary>
        Private Sub New()

            FImageList = New SortedList(Of String, Drawing.Image)

        End Sub

        ''' <summary>
        ''' Each entry is the single Image instance handed to every factor that names that file.
        ''' </summary>
        Private FImageList As SortedList(Of String, Drawing.Image)

        Private Function LoadPicture(ByVal FileName As String) As Drawing.Image

            LoadPicture = Nothing

            ' A missing file shows the path and returns Nothing. Nothing is cached, so the next
            ' request tries again.
            If Not System.IO.File.Exists(FileName) Then
                MsgBox(FileName)
                Exit Function
            End If

            Try

                ' The image is copied into a new Bitmap and the original is disposed by Using.
                ' Image.FromFile keeps the file open until disposal, so the cached copy does not
                ' hold the file.
                Using TImage As Drawing.Image = Drawing.Image.FromFile(FileName)

                    LoadPicture = New Bitmap(TImage)
                    ' Add throws on a key that already exists. Both callers only reach this after
                    ' finding the key absent.
                    FImageList.Add(FileName, LoadPicture)

                End Using

            Catch ex As Exception

                ' On failure a half-made copy is disposed, and Nothing is returned without
                ' caching.
                If Not IsNothing(LoadPicture) Then LoadPicture.Dispose()
                MessageBox.Show(ex.Message, "Block.TFactorImage.LoadPicture")
                Return Nothing

            End Try

        End Function
        ''' <summary>
        ''' Creates the cache on first use and stores it in the outer class's shared field.
        ''' </summary>
        Public Shared Function GetInstance() As TFactorImage

            If IsNothing(FFactorImage) Then
                FFactorImage = New TFactorImage
            End If

            Return FFactorImage

        End Function
        ''' <summary>
        ''' 画像ファイル名称を引数指定し、保持する画像データを返す
        ''' </summary>
        ''' <param name="FileName">画像ファイル名称</param>
        Public Function GetPicture(ByVal FileName As String) As Drawing.Image

            Dim Index As String
            ' IndexOfKey's integer is kept as text and CDbl turns it back into a number, so -1
            ' still selects the load path.
            Index = FImageList.IndexOfKey(FileName)
            If CDbl(Index) = -1 Then
                Return LoadPicture(FileName)
            Else
                GetPicture = Nothing
                ' A cache hit returns the same instance that was handed out before.
                FImageList.TryGetValue(FileName, GetPicture)
            End If

        End Function
        ''' <summary>
        ''' An uncached file is loaded and cached. A cached file whose disk copy exists is read
        ''' again. A cached file whose disk copy is missing gives Nothing.
        ''' </summary>
        Public Function UpdatePicture(ByVal FileName As String) As Drawing.Image

            UpdatePicture = Nothing

            Dim Index As Integer
            Dim FI As Drawing.Image
            Index = FImageList.IndexOfKey(FileName)
            If Index <> -1 Then
                FI = FImageList.Values(Index)
                If System.IO.File.Exists(FileName) Then
                    ' The new image is returned straight from FromFile and not stored in the
                    ' cache, so GetPicture keeps returning the older copy.
                    FI = Drawing.Image.FromFile(FileName)
                    UpdatePicture = FI
                End If
            Else
                UpdatePicture = LoadPicture(FileName)
            End If

        End Function

    End Class

    ''' <summary>
    ''' 要素を作成する
    ''' </summary>
    ''' <remarks></remarks>
    Public Class TFactorMaker

        ''' <summary>
        ''' 要素を作成する。振分要素は作成しない
        ''' </summary>
        ''' <param name="Rows">データ行</param>
        ''' <param name="Query">クエリ</param>
        ''' <returns>要素の実体（振分要素の場合は生成されない）</returns>
        ''' <remarks></remarks>
        Private Shared Function CreateExternalForceFactor(ByVal Rows As DataRow, ByVal Query As TADOQuery, ByVal Block As TBlock) As TFactor

            ' Database paths are relative; the language image directory is prefixed by plain
            ' concatenation.
            Dim ImageDir As String = Utility.TUserLanguage.ImageDir()
            'Verticality indicates the behaviour of the factor; if it is false then it is free
            Dim Verticality As Boolean
            ' A tme_behavior of 1 means vertical; any other number means not vertical.
            If Integer.Parse(Rows.Item("tme_behavior")) = 1 Then Verticality = True Else Verticality = False

            ' The final True marks the factor as an external-force factor. LoadInputDataList then
            ' adds an external-force entry for it.
            Return New TFactor( _
                Integer.Parse(Rows.Item("tme_cd")), _
                    Rows.Item("tme_name").ToString, _
                    Block, _
                    ImageDir + Rows.Item("tme_img_path").ToString, _
                    ImageDir + Rows.Item("tme_selected_img_path").ToString, _
                    ImageDir + Rows.Item("tme_draged_img_path").ToString, _
                    Verticality, _
                    Rows.Item("tme_note").ToString, _
                    Query, _
                    True)

        End Function
        ''' <summary>
        ''' 要素を作成する。振分け要素は作成しない
        ''' </summary>
        ''' <param name="Rows">データ行</param>
        ''' <param name="Query">クエリ</param>
        ''' <returns>要素の実体（振分要素の場合は生成されない）</returns>
        ''' <remarks></remarks>
        Private Shared Function CreateFactor(ByVal Rows As DataRow, ByVal Query As TADOQuery, ByVal Block As TBlock) As TFactor

            Dim ImageDir As String = Utility.TUserLanguage.ImageDir()
            'Verticality indicates the behaviour of the factor; if it is false then it is free
            Dim Verticality As Boolean
            If Integer.Parse(Rows.Item("tme_behavior")) = 1 Then Verticality = True Else Verticality = False

            Return New TFactor( _
                Integer.Parse(Rows.Item("tme_cd")), _
                    Rows.Item("tme_name").ToString, _
                    Block, _
                    ImageDir + Rows.Item("tme_img_path").ToString, _
                    ImageDir + Rows.Item("tme_selected_img_path").ToString, _
                    ImageDir + Rows.Item("tme_draged_img_path").ToString, _
                    Verticality, _
                    Rows.Item("tme_note").ToString, _
                    Query)

        End Function
        ''' <summary>
        ''' 要素を作成する
        ''' </summary>
        ''' <param name="Rows">データ行</param>
        ''' <param name="Query">クエリ</param>
        ''' <returns>要素作成</returns>
        ''' <remarks></remarks>
        Public Shared Function Create(ByVal Rows As DataRow, ByVal Query As TADOQuery, ByVal Block As TBlock) As TFactor
            ' Element type 1 builds an external-force factor and 0 a normal one; any other value
            ' returns Nothing. A type that is not a number throws.
            Dim ElementType As Integer
            Dim Factor As TFactor = Nothing

            ElementType = Integer.Parse(Rows.Item("tme_element_type"))

            If ElementType = 1 Then
                Factor = CreateExternalForceFactor(Rows, Query, Block)
            ElseIf ElementType = 0 Then
                Factor = CreateFactor(Rows, Query, Block)
            End If

            Return Factor

        End Function
    End Class

    Public Class TUserFactor
        Inherits TFactor

        ''' <summary>
        ''' A clone of the database factor, not the manager's instance. Its inputs hold the values
        ''' saved in the user file.
        ''' </summary>
        Public ReadOnly Property OwnerFactor() As TFactor
            Get
                Return FOwnerFactor
            End Get
        End Property
        ''' <summary>
        ''' A copy of the owner's script taken at load time. GetFormula returns it, so later changes
        ''' to the database script are not seen.
        ''' </summary>
        Private FFormula As String
        Private FOwnerFactor As TFactor
        ''' <summary>
        ''' The inputs as loaded from the file. LoadInputDataList resets the working list to clones
        ''' of these.
        ''' </summary>
        Private FDefaultInputDataList As List(Of InputData.TCustomInputData)

        Protected Overrides Function GetFormula() As String

            Return FFormula

        End Function
        Public Sub New(ByVal ID As Integer, ByVal Caption As String, ByVal Block As TBlock, ByVal ImageFile As String, ByVal SelectedImageFile As String, ByVal DragedImageFile As String, ByVal Verticality As Boolean, ByVal Note As String, ByVal Query As TADOQuery, Optional ByVal ExternalForce As Boolean = False)
            MyBase.New(ID, Caption, Block, ImageFile, SelectedImageFile, DragedImageFile, Verticality, Note, Query, ExternalForce)

            ' Starts empty. Load fills it after construction.
            FDefaultInputDataList = New List(Of InputData.TCustomInputData)

        End Sub
        ''' <summary>
        ''' this function loads the user factors from user factor file 
        ''' </summary>
        ''' <param name="FileName"></param>
        ''' <param name="FactorID"></param>
        ''' <param name="Query"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function Load(ByVal FileName As String, ByVal FactorID As Integer, ByVal Query As TADOQuery, ByVal UserFactorImageDir As String) As TUserFactor
            'Load the userFactor Details 
            Dim BlockName As String = ""
            Dim FactorName As String = ""
            Dim Block As TBlock
            Dim Factor As TFactor
            Dim IsUserExternalForceFactor As Boolean
            Dim Formula As String
            Dim ImageDir As String = ""
            Dim Comment As String = ""
            Dim DefaultImageFile As String = ""
            Dim SelectedImageFile As String = ""
            Dim DragedImageFile As String = ""
            Dim Verticality As Boolean
            Dim XmlDoc As XmlDocument
            Dim UID As Integer
            Dim Nodes As XmlNode
            Dim InputList As List(Of InputData.TCustomInputData)
            Dim OwnerInputData As InputData.TCustomInputData
            Dim InputNode As XmlNode
            Dim UF As TUserFactor
            Dim ChildNodes As XmlNodeList


            ImageDir = ""
            Formula = ""
            DefaultImageFile = ""
            SelectedImageFile = ""
            XmlDoc = New XmlDocument()
            UF = Nothing
            ' The file index is offset by 100000, so the third file (index 2) gets ID 100002.
            UID = FactorID + 100000
            BlockName = IO.Path.GetFileName(FileName)
            FactorName = IO.Path.GetFileNameWithoutExtension(FileName)
            ' Plain concatenation: a directory "img\" and a file "Pump.xml" give "img\Pump". Any
            ' separator before an image name must therefore come from the stored image text.
            ImageDir = UserFactorImageDir + FactorName

            Try
                If Not System.IO.File.Exists(FileName) Then
                    Return UF
                End If
                XmlDoc.Load(FileName)

                '是非評価する。SelectNodesのカウントが0もしくは複数の場合、処理終了
                '再度呼び出した場合の影響範囲を減らすため、要素ID替えは別途処理とする２
                If XmlDoc.DocumentElement.SelectNodes("//RenbebexUserFactorFile").Count = 0 Then Return UF
                ' Together with the check above, the document must contain exactly one
                ' RenbebexUserFactorFile element anywhere in it.
                If XmlDoc.DocumentElement.SelectNodes("//RenbebexUserFactorFile").Count > 1 Then Return UF
                Nodes = XmlDoc.DocumentElement()
                If IsNothing(Nodes) Then Return UF

                ChildNodes = Nodes.ChildNodes
                Dim OwnerFactorCount As Integer
                'User Factor 
                OwnerFactorCount = Nodes.SelectNodes("//OwnerFactorID").Count
                ' OwnerFactorID must be a direct child of the root element. A file without one is
                ' ignored.
                If IsNothing(Nodes.SelectSingleNode("OwnerFactorID")) Then Return UF

                ' The owner may sit in any block. An ID that is not a number throws, is caught
                ' below, and gives Nothing.
                Factor = FBlockManager.GetFactor(Integer.Parse(Nodes.SelectSingleNode("OwnerFactorID").InnerText))

                If IsNothing(Factor) Then Return UF
                ' The user factor joins its owner's block.
                Block = Factor.Block

                If Not IsNothing(Nodes.SelectSingleNode("Comment")) Then Comment = Nodes.SelectSingleNode("Comment").InnerText
                IsUserExternalForceFactor = Factor.IsExternalForceFactor
                ' Reading Formula may query the database the first time. The copy becomes the user
                ' factor's fixed script.
                Formula = Factor.Formula
                Verticality = Factor.Verticality

                If Not IsNothing(Nodes.SelectSingleNode("DefaultImage")) Then DefaultImageFile = Nodes.SelectSingleNode("DefaultImage").InnerText
                If Not IsNothing(Nodes.SelectSingleNode("SelectImage")) Then SelectedImageFile = Nodes.SelectSingleNode("SelectImage").InnerText
                'Added [26-04-2013]
                If Not IsNothing(Nodes.SelectSingleNode("DragImage")) Then DragedImageFile = Nodes.SelectSingleNode("DragImage").InnerText

                'User Factor Image 設定
                If DefaultImageFile.Length > 0 Then DefaultImageFile = ImageDir + DefaultImageFile

                If SelectedImageFile.Length > 0 Then SelectedImageFile = ImageDir + SelectedImageFile
                If DragedImageFile.Length > 0 Then DragedImageFile = ImageDir + DragedImageFile

                ' Each of the three images falls back to the owner's file when its name is empty
                ' or the file does not exist.
                If System.IO.File.Exists(DefaultImageFile) = False Or DefaultImageFile.Length = 0 Then DefaultImageFile = Factor.ImageFile
                If System.IO.File.Exists(SelectedImageFile) = False Or SelectedImageFile.Length = 0 Then SelectedImageFile = Factor.SelectedImageFile
                'Finished[26-04-2013]
                If System.IO.File.Exists(DragedImageFile) = False Or DragedImageFile.Length = 0 Then DragedImageFile = Factor.DragedImageFile

                'Check version 
                Dim E As XmlElement = TryCast(Nodes, XmlElement)

                If Not IsNothing(E) Then
                    ' A failed application or database version check returns Nothing, leaving the
                    ' file unloaded.
                    If FormMain.CheckAppVersion(E.GetAttribute("ApplicationVersion"), "UserFactorFile", FactorName) = False Then
                        Return UF
                    End If
                    If FormMain.CheckMdbVersion(E.GetAttribute("MDBVersion"), "UserFactorFile", FactorName) = False Then
                        Return UF
                    End If
                End If

                'Set All inputData commom functionalities 
                UF = New TUserFactor(UID, FactorName, Block, DefaultImageFile, SelectedImageFile, DragedImageFile, Verticality, Comment, Query, IsUserExternalForceFactor)
                ' The constructor has no formula argument, so the script is set here directly.
                UF.FFormula = Formula
                ' The owner is cloned so that applying the saved inputs below does not change the
                ' manager's own factor.
                UF.FOwnerFactor = Factor.Clone()

                If Not IsNothing(Nodes.SelectSingleNode("InputData")) Then
                    InputNode = Nodes.SelectSingleNode("InputData")
                    If Not IsNothing(InputNode.SelectSingleNode(XML_CONST.XML_FACTOR)) Then 'Changed[17-06-2013]
                        ' Saved values are applied through TFactor.SetStatus, which matches them
                        ' by position and ID.
                        UF.FOwnerFactor.SetStatus(InputNode.SelectSingleNode(XML_CONST.XML_FACTOR), XmlDoc)
                    End If
                End If

                'Add[18-11-2012] Add the Inputdata up on vaification 再度XML読込み時の問題点,FInputDataList  FDefaultInputDataList追加
                InputList = UF.FOwnerFactor.GetInputDataList

                ' Two separate sets of clones: edits to the working list leave the defaults
                ' untouched.
                For I As Integer = 0 To InputList.Count - 1

                    OwnerInputData = InputList(I)

                    UF.FInputDataList.Add(OwnerInputData.Clone())
                Next

                'Add changed [31-01-2013] Add the Inputdata up on vaification
                For I As Integer = 0 To InputList.Count - 1

                    OwnerInputData = InputList(I)
                    UF.FDefaultInputDataList.Add(OwnerInputData.Clone())

                Next

            Catch ex As Exception
                ' An error after UF was constructed still returns the partly filled UF at the end.
                MessageBox.Show(ex.Message, "Block.vb.TUSerFactor.Load")
            Finally
                ' The document is emptied in Finally, whether or not loading succeeded.
                XmlDoc.RemoveAll()
                XmlDoc = Nothing
            End Try

            Return UF

        End Function

        Public Overrides Function Clone() As TFactor

            Dim id As InputData.TCustomInputData
            ' Unlike TFactor.Clone, this keeps the TUserFactor type and copies the formula, the
            ' owner clone and both input lists.
            Clone = New TUserFactor(FID, FCaption, FBlock, FImageFile, FSelectedImageFile, FDragedImageFile, FVerticality, FNote, FQuery, FExternalForceFactor)
            CType(Clone, TUserFactor).FFormula = FFormula
            CType(Clone, TUserFactor).FOwnerFactor = FOwnerFactor.Clone()

            For I As Integer = 0 To FInputDataList.Count - 1

                id = FInputDataList(I)
                CType(Clone, TUserFactor).FInputDataList.Add(id.Clone())
            Next

            For I As Integer = 0 To FDefaultInputDataList.Count - 1

                id = FDefaultInputDataList(I)
                CType(Clone, TUserFactor).FDefaultInputDataList.Add(id.Clone())

            Next

        End Function
        Public Overrides Sub SaveStatus(ByVal Node As System.Xml.XmlElement, Optional ByVal Doc As System.Xml.XmlDocument = Nothing)

            ' Writes the base factor element and then a sibling UserFactor element under the same
            ' Node, holding the caption and the owner's ID.
            MyBase.SaveStatus(Node, Doc)
            'UserFactor
            Dim E As XmlElement = Doc.CreateElement("UserFactor")
            Node.AppendChild(E)
            'caption
            Dim E1 As XmlElement = Doc.CreateElement("Caption")
            Dim T1 As XmlText = Doc.CreateTextNode(FCaption)
            E1.AppendChild(T1)
            E.AppendChild(E1)
            'factor
            Dim E2 As XmlElement = Doc.CreateElement("OwnerFactorID")
            Dim T2 As XmlText = Doc.CreateTextNode(FOwnerFactor.ID.ToString())
            E2.AppendChild(T2)
            E.AppendChild(E2)

        End Sub
        Public Overrides Sub LoadInputDataList()

            Dim FID_ As Integer = Me.FID

            Try
                ' FID is swapped to the owner's ID so the base loader, through
                ' GetInputDataFactorID, queries the owner element.
                Me.FID = FOwnerFactor.ID
                MyBase.LoadInputDataList()
            Catch ex As Exception
                MessageBox.Show(ex.Message, "Block,TUserFactor.LoadInputDataList")
            Finally
                ' Restored in Finally so the user factor keeps its own ID even if loading fails.
                Me.FID = FID_
            End Try

            'ClearData
            For I As Integer = 0 To FInputDataList.Count - 1
                FInputDataList(I) = Nothing
            Next
            ' The list just loaded is thrown away and replaced with fresh clones of the defaults,
            ' so this call resets any edits.
            FInputDataList.Clear()


            For I As Integer = 0 To FDefaultInputDataList.Count - 1

                Dim Value As InputData.TCustomInputData = FDefaultInputDataList(I)
                FInputDataList.Add(Value.Clone())
            Next

        End Sub

        Public Sub UpdateImage()

            'TPartsView.Update Image Okay その中で呼ぶ
            Dim FOwnerFactor As TFactor = FBlockManager.GetFactorName(FCaption)
            ' The local FOwnerFactor hides the field; Me.FOwnerFactor is used to reach the field's
            ' ID. Images are refreshed only when no factor with this caption is found.
            If IsNothing(FOwnerFactor) Then
                FOwnerFactor = FBlockManager.GetFactor(Me.FOwnerFactor.ID)
                FImageFile = FOwnerFactor.ImageFile
                FSelectedImageFile = FOwnerFactor.SelectedImageFile
                FDragedImageFile = FOwnerFactor.DragedImageFile
                ' UpdatePicture reads the files again, so changed image files on disk show up.
                FPicture = TFactorImage.GetInstance().UpdatePicture(FImageFile)
                FSelectedPicture = TFactorImage.GetInstance().UpdatePicture(FSelectedImageFile)
                FDragedPicture = TFactorImage.GetInstance().UpdatePicture(FDragedImageFile)
            End If

        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)

            ' Only the owner clone is disposed; the input items themselves are just dropped.
            If Not IsNothing(FOwnerFactor) Then FOwnerFactor.Dispose()

            For I As Integer = 0 To FDefaultInputDataList.Count - 1

            Next

            FDefaultInputDataList.Clear()
            ' The list is set to Nothing, so nothing may touch it after disposal.
            FDefaultInputDataList = Nothing
            MyBase.Dispose(disposing)

        End Sub

    End Class

    ''' <summary>
    ''' A motor factor. Its inputs use element 10, and its pictures and input values follow the
    ''' assigned TMotor.
    ''' </summary>
    Public Class TMotorFactor
        Inherits TFactor

        ''' <summary>
        ''' Chooses between the gear and the non-gear picture of the current model.
        ''' </summary>
        Private FGear As Boolean
        Public Property Gear() As Boolean
            Get
                Return FGear
            End Get
            Set(ByVal value As Boolean)
                FGear = value
            End Set
        End Property
        ''' <summary>
        ''' The model is chosen by the first match in FunctionValue, checked in this order: "GV",
        ''' then "KV", then "GP", otherwise the default pictures. A value containing both "GV" and
        ''' "GP" takes the GV branch.
        ''' </summary>
        Protected Overrides Function GetPicture() As System.Drawing.Image

            Dim GearX As System.Drawing.Image = FGearPicture
            Dim Normal As System.Drawing.Image = FPicture

            'Revise 18-60-2012 Select Motor Image by Model
            'Get Current Application Running date and set motor mode 
            If Me.Motor IsNot Nothing Then
                'Moter Types GV and GV2
                If Me.Motor.FunctionValue.IndexOf("GV") <> -1 Then
                    'Check wheather this gear is single gear or two gear  If it is Spar Gear then gear is true 
                    GearX = Me.FGVPicture
                    Normal = Me.FGVPicture
                    ' CDbl turns the shaft ID into a number, so both 2 and "2" select the GV2
                    ' pictures.
                    If CDbl(Me.Motor.MotorShaftID) = 2 Then
                        GearX = Me.FGV2Picture
                        Normal = Me.FGV2Picture
                    End If
                ElseIf Me.Motor.FunctionValue.IndexOf("KV") <> -1 Then
                    ' For KV models only the non-gear picture changes. With Gear set, FGearPicture
                    ' is still shown.
                    Normal = Me.FKVPicture

                    '2.Check whether Function has "GP" Add 2012/10/14
                ElseIf Me.Motor.FunctionValue.IndexOf("GP") <> -1 Then
                    GearX = Me.FGPPicture
                    Normal = Me.FGPPicture

                Else

                    GearX = Me.FGearPicture 'gear is choosen
                    GearX = Me.FGearPicture
                    Normal = Me.FPicture 'else general pic

                End If

            End If
            ' With FunctionValue containing "GV", shaft 2 and Gear False, the result is
            ' FGV2Picture. With no motor, the plain or gear default is shown.
            If Me.FGear = True Then 'Check whether gear is real or not 

                Return GearX

            Else

                Return Normal

            End If

        End Function

        ''' <summary>
        ''' Same model rules as GetPicture, using the selected-state pictures.
        ''' </summary>
        Protected Overrides Function GetSelectedPicture() As System.Drawing.Image

            Dim GearSelected As System.Drawing.Image = FSelectedGearPicture
            Dim NormalSelected As System.Drawing.Image = FSelectedPicture

            If Me.Motor IsNot Nothing Then
                If Me.Motor.FunctionValue.IndexOf("GV") <> -1 Then
                    'Check wheather this gear is single gear or two gear  If it is Spar Gear then gear is true 
                    GearSelected = Me.FGVSelectedPicture
                    NormalSelected = Me.FGVSelectedPicture

                    If CDbl(Me.Motor.MotorShaftID) = 2 Then 'This should be checked here for sur and spar gears
                        GearSelected = Me.FGV2SelectedPicture
                        NormalSelected = Me.FGV2SelectedPicture
                    End If

                ElseIf Me.Motor.FunctionValue.IndexOf("KV") <> -1 Then

                    NormalSelected = Me.FKVSelectedPicture

                ElseIf Me.Motor.FunctionValue.IndexOf("GP") <> -1 Then

                    GearSelected = Me.FGPSelectedPicture
                    NormalSelected = Me.FGPSelectedPicture

                Else
                    'If No fuctional value then we will select one gear as default selection 

                    GearSelected = Me.FSelectedPicture
                    GearSelected = Me.FSelectedGearPicture
                    NormalSelected = Me.FSelectedPicture

                End If

            End If

            If Me.FGear = True Then

                Return GearSelected

            Else

                Return NormalSelected

            End If

        End Function

        ''' <summary>
        ''' The motor borrows element 10's input items and script whatever its own ID is.
        ''' </summary>
        Protected Overrides Function GetInputDataFactorID() As Integer

            Dim FactorID As Integer = 10

            Return FactorID

        End Function
        Protected Sub SetModeratingRatio(ByVal Ratio As Double)

            ' Input item 94 holds the motor ratio. Only plain inputs with that ID are changed.
            Dim ModeratingRatioFactorID As Integer = 94
            Dim InputData As InputData.TInputData
            Dim IDL As List(Of InputData.TCustomInputData) = Me.GetInputDataList

            For I As Integer = 0 To IDL.Count - 1
                If TypeOf IDL(I) Is InputData.TInputData Then
                    InputData = CType(IDL(I), InputData.TInputData)

                    If InputData.ID = ModeratingRatioFactorID Then
                        InputData.CalcValue = Ratio

                    End If

                End If

            Next

        End Sub
        Protected Function GetModeratingRatio() As Double

            Dim ModeratingRatioFactorID As Integer = 94
            Dim InputData As InputData.TInputData
            Dim IDL As List(Of InputData.TCustomInputData) = Me.GetInputDataList

            For I As Integer = 0 To IDL.Count - 1
                If TypeOf IDL(I) Is InputData.TInputData Then
                    InputData = CType(IDL(I), InputData.TInputData)

                    If InputData.ID = ModeratingRatioFactorID Then
                        Return InputData.CalcValue

                    End If

                End If

            Next

            ' Returning Nothing from a Double gives 0, so a missing item 94 reads as 0.
            Return Nothing

        End Function

        Public Sub New(ByVal Query As TADOQuery)

            ' The placeholder block has ID -1, no incoming docking, rolling outgoing docking and
            ' no query. The factor itself gets the real Query, which InitInputData needs.
            MyBase.New(-1, "motor", New TBlock(-1, "", CarryValue.TBehavior.tbNone, CarryValue.TBehavior.tbRolling, "", Nothing, ""), Utility.TUserLanguage.ImageDir() + "picture/" + "00GV2.jpg", Utility.TUserLanguage.ImageDir() + "picture/" + "00GV2-on.jpg", Utility.TUserLanguage.ImageDir() + "picture/" + "00-drag.jpg", False, "", Query, False)

            Dim ImageDir As String = Utility.TUserLanguage.ImageDir()

            ' The base constructor's cached pictures are
            ' replaced below by images read directly with Image.FromFile. That call throws when a
            ' file is missing, so every file named here must exist for the motor to be created.
            FImageFile = ImageDir + "picture/" + "00.jpg"
            FSelectedImageFile = ImageDir + "picture/" + "00-on.jpg"
            FDragedImageFile = ImageDir + "picture/" + "00-drag.jpg"
            FGearImageFile = ImageDir + "picture/" + "0.jpg"
            FGearSelectedImageFile = ImageDir + "picture/" + "0-on.jpg"
            FDragedGearImageFile = ImageDir + "picture/" + "0-drag.jpg"
            ' Brushless products use the GV2 pictures for both the normal and the gear state. The
            ' dragged normal picture stays the same.
            If FormMain.intProductType = BRUSHLESS Then
                FImageFile = ImageDir + "picture/" + "00GV2.jpg"
                FSelectedImageFile = ImageDir + "picture/" + "00GV2-on.jpg"
                FGearImageFile = ImageDir + "picture/" + "00GV2.jpg"
                FGearSelectedImageFile = ImageDir + "picture/" + "00GV2-on.jpg"
                FDragedGearImageFile = ImageDir + "picture/" + "00GV2-on.jpg"
            End If
            FPicture = Drawing.Image.FromFile(FImageFile)
            FSelectedPicture = Drawing.Image.FromFile(FSelectedImageFile)
            FDragedPicture = Drawing.Image.FromFile(FDragedImageFile)
            FGearPicture = Drawing.Image.FromFile(FGearImageFile)
            FSelectedGearPicture = Drawing.Image.FromFile(FGearSelectedImageFile)
            FDragedGearPicture = Drawing.Image.FromFile(FDragedGearImageFile)
            GPImageFile = ImageDir + "picture/" + "00GP.jpg"
            SelectedGPImageFile = ImageDir + "picture/" + "00GP-on.jpg"
            GVImageFile = ImageDir + "picture/" + "00GV.jpg"
            SelectedGVImageFile = ImageDir + "picture/" + "00GV-on.jpg"
            GV2ImageFile = ImageDir + "picture/" + "00GV2.jpg"
            SelectedGV2ImageFile = ImageDir + "picture/" + "00GV2-on.jpg"
            KVImageFile = ImageDir + "picture/" + "00KV.jpg"
            SelectedKVImageFile = ImageDir + "picture/" + "00KV-on.jpg"
            FGPPicture = Drawing.Image.FromFile(ImageDir + "picture/" + "00GP.jpg")
            FGPSelectedPicture = Drawing.Image.FromFile(ImageDir + "picture/" + "00GP-on.jpg")
            FGVPicture = Drawing.Image.FromFile(ImageDir + "picture/" + "00GV.jpg")
            FGVSelectedPicture = Drawing.Image.FromFile(ImageDir + "picture/" + "00GV-on.jpg")
            FGV2Picture = Drawing.Image.FromFile(ImageDir + "picture/" + "00GV2.jpg")
            FGV2SelectedPicture = Drawing.Image.FromFile(ImageDir + "picture/" + "00GV2-on.jpg")
            FKVPicture = Drawing.Image.FromFile(ImageDir + "picture/" + "00KV.jpg")
            FKVSelectedPicture = Drawing.Image.FromFile(ImageDir + "picture/" + "00KV-on.jpg")
            ' Loads element 10's input items through Query and sets their starting values. It must
            ' run after the base constructor has set FQuery.
            InitInputData()

        End Sub

        'If ModeratingRatio changed, model will also be changed
        Public Property ModeratingRatio() As Double

            Get
                Return GetModeratingRatio()
            End Get
            Set(ByVal value As Double)
                SetModeratingRatio(value)
            End Set

        End Property

        ''' <summary>
        ''' Sets starting values by item ID. Any other plain-input ID throws, and because the
        ''' constructor calls this, element 10 may only have items 1, 79, 94, 96 and 110.
        ''' </summary>
        Public Sub InitInputData()
            Dim ID As InputData.TInputData

            Dim IDL As List(Of InputData.TCustomInputData) = Me.GetInputDataList

            For I As Integer = 0 To IDL.Count - 1
                If TypeOf IDL(I) Is InputData.TInputData Then
                    ID = CType(IDL(I), InputData.TInputData)

                    Select Case ID.ID

                        Case 1  'J1 = 0
                            ID.CalcValue = 0

                        Case 79 'ｵｰﾀﾙｸM0 = 0
                            ID.CalcValue = 0

                        Case 94 'ﾓｰﾀ補正比N = 1
                            ID.CalcValue = 1

                        Case 96 'ｷﾞｱ効率Eta = 1
                            ID.CalcValue = 1

                        Case 110 'ﾊﾞｯｸﾗｯｼ1 = 0
                            ID.CalcValue = 0
                        Case Else
                            Throw New ApplicationException("Exception Occured")
                    End Select

                End If

            Next

        End Sub

        Public Sub SetMotorValue(ByVal Motor As TMotor)

            ' Storing the motor also changes which pictures GetPicture and GetSelectedPicture
            ' return.
            FMotor = Motor
            Dim ID As InputData.TInputData
            Dim IDL As List(Of InputData.TCustomInputData) = Me.GetInputDataList

            For I As Integer = 0 To IDL.Count - 1
                If TypeOf IDL(I) Is InputData.TInputData Then
                    ID = CType(IDL(I), InputData.TInputData)

                    Select Case ID.ID

                        Case 1  'J1 = GeJ
                            ID.CalcValue = Motor.GearInertia
                        Case 79 'ｵｰﾀﾙｸM0 = GeM0
                            ID.CalcValue = Motor.GearTorque
                        Case 94 'ﾓｰﾀ補正比N = GeN1
                            ' Item 94 takes the reducing ratio only when GearID is 1, otherwise 1.
                            ' A geared motor with ratio 30 sets N to 30.
                            If Motor.GearID = 1 Then
                                ID.CalcValue = Motor.ReducingRatioValue
                            Else
                                ID.CalcValue = 1
                            End If
                        Case 96 'ｷﾞｱ効率Eta = GeEta
                            ID.CalcValue = Motor.GearEta
                        Case 110 'ﾊﾞｯｸﾗｯｼ1 = Gebluecklash
                            ' Backlash is divided by 60, so 30 becomes 0.5. Unknown IDs are
                            ' ignored here, unlike in InitInputData.
                            ID.CalcValue = Motor.BacklashValue / 60        '[29-10-2012] Backlash is divided by 60
                        Case Else

                    End Select

                End If

            Next

        End Sub

        Private FMotor As TMotor
        Public ReadOnly Property Motor() As TMotor

            Get
                Return FMotor

            End Get
        End Property
        Public ReadOnly Property CarryValueList_MotorFactor() As Dictionary(Of String, String)

            Get
                ' The same dictionary as CarryValueList, exposed under another name.
                Return FCarryValueList
            End Get

        End Property

    End Class

End Class
