Option Compare Text

Imports System.Management
Imports System.Text

''' <summary>
''' Groups window helpers that call user32 with nested classes that read the part data manager's
''' settings and lookup tables through a caller-supplied TADOQuery. The nested config class writes
''' this class's Shared fields, so one configuration and one window caption are held per process.
''' </summary>
Public Class PARTdataManager
    ''' <summary>
    ''' Set by TPartDataManagerConfig.Initialize from the s_config row whose cfg_class is
    ''' part_data_manager_window_caption. It is Shared, so each Initialize call overwrites it for
    ''' every caller.
    ''' </summary>
    Private Shared FPartDataManagerWindowCaption As String
    Private Declare Function GetClassName Lib "User32" Alias "GetClassNameA" (ByVal hwnd As IntPtr, ByVal lpClassName As System.Text.StringBuilder, ByVal nMaxCount As Integer) As Integer
    Private Declare Function GetWindowText Lib "User32" Alias "GetWindowTextA" (ByVal hwnd As IntPtr, ByVal lpString As System.Text.StringBuilder, ByVal cch As Integer) As Integer
    Private Declare Function GetWindowTextLength Lib "user32" Alias "GetWindowTextLengthA" (ByVal hwnd As IntPtr) As Integer
    Private Declare Function ShowWindow Lib "USER32.DLL" (ByVal hWnd As IntPtr, ByVal iCmdShow As Integer) As Boolean
    ''' <summary>
    ''' Holds the single TPartDataManagerConfig that GetInstance builds; it stays Nothing until the
    ''' first GetInstance call succeeds.
    ''' </summary>
    Private Shared FPartDataManagerConfig As TPartDataManagerConfig = Nothing

    Private Shared ReadOnly Property STARTUP_WAIT_TIME() As Integer
        Get
            Return 30000
        End Get
    End Property

    ''' <summary>
    ''' Copies the window's class name into a 256-character buffer, then trims the text to the
    ''' length GetClassName returns, so a zero return yields an empty string.
    ''' </summary>
    Private Function WindowClassName(ByVal Handle As IntPtr) As String
        Dim ClassName As System.Text.StringBuilder
        Dim Length As IntPtr
        Dim MaxLength As Integer = 256
        ClassName = New System.Text.StringBuilder("", MaxLength)
        Length = CType(GetClassName(Handle, ClassName, ClassName.Capacity + 1), IntPtr)
        Return Left(ClassName.ToString, CInt(Length))
    End Function

    ''' <summary>
    ''' Sizes the buffer from GetWindowTextLength, then trims it to the character count
    ''' GetWindowText actually copied; a window with no caption gives an empty string.
    ''' </summary>
    Private Function GetWindowCaption(ByVal Handle As IntPtr) As String
        Dim Length As Integer = GetWindowTextLength(Handle)
        Dim Result As Integer
        Dim Caption As New System.Text.StringBuilder("", Length)
        Result = GetWindowText(Handle, Caption, Caption.Capacity + 1)
        Return Left(Caption.ToString, Result)
    End Function

    ''' <summary>
    ''' Retries ShowWindow every 100 ms and calls DoEvents between tries to pump the message queue.
    ''' ShowWindow's return value reports whether the window was visible before the call, so the
    ''' loop ends on the first call that finds it already visible.
    ''' </summary>
    Private Sub ShowWindowCommand(ByVal WND As IntPtr, ByVal CmdShow As Integer)
        Do
            System.Threading.Thread.Sleep(100)
            Application.DoEvents()
        Loop Until ShowWindow(WND, CmdShow)
    End Sub

    Public Class TPartDataManagerDataCategory
        Public ID As Integer
        Public Category As String
        Public Caption As String
    End Class

    ''' <summary>
    ''' Pre-fills ArrayCount empty category objects so that a loader can assign their fields by
    ''' index. A count of zero or less runs the loop zero times and gives an empty list.
    ''' </summary>
    Public Class TPartDataManagerDataCategoryArray
        Inherits ArrayList
        Public Sub New(ByVal ArrayCount As Integer)
            For i = 0 To ArrayCount - 1
                Me.Add(New TPartDataManagerDataCategory)
            Next
        End Sub
    End Class

    Public Class TPartDataManagerFileType
        Public ID As Integer
        Public caption As String
        Public format As String
        Public version As String
        Public categoryID As Integer
        Public ext As String
    End Class

    ''' <summary>
    ''' Same pre-fill pattern, used by both GetAllFileType overloads.
    ''' </summary>
    Public Class TPartDataManagerFileTypeArray
        Inherits ArrayList
        Public Sub New(ByVal ArrayCount As Integer)
            For i = 0 To ArrayCount - 1
                Me.Add(New TPartDataManagerFileType)
            Next
        End Sub
    End Class

    Public Class TPartDataManagerViewType
        Public ID As Integer
        Public View As String
        Public Caption As String
    End Class

    ''' <summary>
    ''' Same pre-fill pattern, used by GetAllViewType.
    ''' </summary>
    Public Class TPartDataManagerViewTypeArray
        Inherits ArrayList
        Public Sub New(ByVal ArrayCount As Integer)
            For i = 0 To ArrayCount - 1
                Me.Add(New TPartDataManagerViewType)
            Next
        End Sub
    End Class

    Public Class TPartDataManager

    End Class

    ''' <summary>
    ''' Loads two paths and the window caption from s_config, and runs lookup queries over the
    ''' t_part_data_manager tables. When each method completes normally, it leaves the caller's
    ''' TADOQuery with its dataset and SQL cleared for the next user.
    ''' </summary>
    Public Class TPartDataManagerConfig

        '**** 変数 ****
        Private FBaseDir As String
        Private FExePath As String

        '*** プロパティなど ***
        Public Property BaseDir() As String
            Get
                Return FBaseDir
            End Get
            Set(ByVal value As String)
                SetBaseDir(value)
            End Set
        End Property
        Public Property ExePath() As String
            Get
                Return FExePath
            End Get
            Set(ByVal value As String)
                FExePath = value
            End Set
        End Property
        Private Sub SetBaseDir(ByVal BaseDir As String)
        End Sub

        ''' <summary>
        ''' Private, so GetInstance is the only way to build an instance; construction runs the
        ''' database reads at once.
        ''' </summary>
        Private Sub New(ByVal RenbebexQuery As TADOQuery)
            Initialize(RenbebexQuery)
        End Sub
        ''' <summary>
        ''' Lazy singleton: Query is used only on the first call, and later calls return the stored
        ''' instance and ignore their argument. If the constructor throws, the field stays Nothing
        ''' and the next call tries again.
        ''' </summary>
        Public Shared Function GetInstance(ByVal Query As TADOQuery) As TPartDataManagerConfig
            If IsNothing(FPartDataManagerConfig) Then
                FPartDataManagerConfig = New TPartDataManagerConfig(Query)
            End If
            Return FPartDataManagerConfig
        End Function

        ''' <summary>
        ''' Runs the same parameterised SELECT three times, changing only the cfg_class value, and
        ''' takes column 0 of the first row each time. The SQL is set once, so between reads only
        ''' the dataset and adapter are reset and the parameter is added again. If any class has no
        ''' row, Rows(0) throws, the Finally clears the query, and the exception reaches the caller.
        ''' </summary>
        Public Sub Initialize(ByVal Query As TADOQuery)
            Try
                Query.DatasetClear()
                Query.SQLClear()
                Query.SQL = "SELECT cfg_name FROM s_config WHERE cfg_class=?"
                Query.SetAdapter()
                Query.SetParam.SelectCommand.Parameters.Add("@cfg_class", OleDb.OleDbType.VarChar).Value = "part_data_manager_path"
                Query.Open()
                FBaseDir = Query.DataTable.Rows(0).Item(0).ToString

                Query.DatasetClear()
                Query.SetAdapter()
                Query.SetParam.SelectCommand.Parameters.Add("@cfg_class", OleDb.OleDbType.VarChar).Value = "part_data_manager_exe_path"
                Query.Open()
                FExePath = Query.DataTable.Rows(0).Item(0).ToString

                Query.DatasetClear()
                Query.SetAdapter()
                Query.SetParam.SelectCommand.Parameters.Add("@cfg_class", OleDb.OleDbType.VarChar).Value = "part_data_manager_window_caption"
                Query.Open()
                FPartDataManagerWindowCaption = Query.DataTable.Rows(0).Item(0).ToString
            Finally
                Query.DatasetClear()
                Query.SQLClear()
            End Try
            ' Runs only when all three reads succeed. The root config file's Dir section,
            ' PARTdataManager key, is read with the database path as the default argument, and the
            ' result replaces FBaseDir.
            Dim f As Utility.IIniFile = Utility.TConfigFile.GetConfigFile(Utility.TConfigFile.TSaveDirType.sdRoot)
            FBaseDir = f.ReadString("Dir", "PARTdataManager", FBaseDir)
        End Sub

        ''' <summary>
        ''' Works in two passes: a COUNT sizes an array of placeholders, then the ordered SELECT
        ''' fills them by row index. The COUNT runs outside the Try, so its failures reach the
        ''' caller; second-pass failures are shown in a message box and the partly filled array is
        ''' still returned. For example, a count of 3 fills indexes 0 to 2, and a fourth row added
        ''' between the two queries throws into that Catch.
        ''' </summary>
        Public Shared Function GetAllDataCategory(ByVal Query As TADOQuery) As TPartDataManagerDataCategoryArray
            Query.DatasetClear()
            Query.SQLClear()
            Query.SQL = "SELECT COUNT(*) AS CNT FROM t_part_data_manager_data_category"
            Query.SetAdapter()
            Query.Open()
            Dim Count As Integer = Integer.Parse(Query.DataTable.Rows(0).Item("CNT"))
            Query.DatasetClear()
            Query.SQLClear()

            Dim FileTypeArray As New TPartDataManagerDataCategoryArray(Count)

            Try
                Query.DatasetClear()
                Query.SQLClear()
                Query.SQL = "SELECT id, category, caption FROM t_part_data_manager_data_category ORDER BY id"
                Query.SetAdapter()
                Query.Open()
                For i As Integer = 0 To Query.DataTable.Rows.Count - 1
                    FileTypeArray(i).ID = Integer.Parse(Query.DataTable.Rows(i).Item("id"))
                    FileTypeArray(i).Category = Query.DataTable.Rows(i).Item("category").ToString
                    FileTypeArray(i).Caption = Query.DataTable.Rows(i).Item("caption").ToString
                Next
            Catch ex As Exception
                MessageBox.Show(ex.Message, "PartDataManager.vb: TPartDataManagerConfig.GetAllDataCategory")
            Finally
                Query.DatasetClear()
                Query.SQLClear()
            End Try
            Return FileTypeArray
        End Function

        ''' <summary>
        ''' Same count-then-fill scheme as GetAllDataCategory, over all file types ordered by id.
        ''' The category column is stored as categoryID.
        ''' </summary>
        Public Shared Function GetAllFileType(ByVal Query As TADOQuery) As TPartDataManagerFileTypeArray
            Query.DatasetClear()
            Query.SQLClear()
            Query.SQL = "SELECT COUNT(*) AS CNT FROM t_part_data_manager_file_type"
            Query.SetAdapter()
            Query.Open()
            Dim Count As Integer = Integer.Parse(Query.DataTable.Rows(0).Item("CNT"))
            Query.DatasetClear()
            Query.SQLClear()

            Dim FileTypeArray As New TPartDataManagerFileTypeArray(Count)

            Try
                Query.DatasetClear()
                Query.SQLClear()
                Query.SQL = "SELECT * FROM t_part_data_manager_file_type ORDER BY id"
                Query.SetAdapter()
                Query.Open()
                For i As Integer = 0 To Query.DataTable.Rows.Count - 1
                    FileTypeArray(i).ID = Integer.Parse(Query.DataTable.Rows(i).Item("id"))
                    FileTypeArray(i).caption = Query.DataTable.Rows(i).Item("caption").ToString
                    FileTypeArray(i).version = Query.DataTable.Rows(i).Item("version").ToString
                    FileTypeArray(i).categoryID = Integer.Parse(Query.DataTable.Rows(i).Item("category"))
                    FileTypeArray(i).ext = Query.DataTable.Rows(i).Item("ext").ToString
                Next
            Catch ex As Exception
                MessageBox.Show(ex.Message, "PartDataManager.vb: TPartDataManagerConfig.GetAllFileType")
            Finally
                Query.DatasetClear()
                Query.SQLClear()
            End Try
            Return FileTypeArray
        End Function

        ''' <summary>
        ''' Only a CategoryID of 1 or 2 supplies a value for the category placeholder. The Select
        ''' Case is repeated for the COUNT and for the row query, so both use the same category.
        ''' This SELECT has no ORDER BY, so rows come in whatever order the database returns them.
        ''' </summary>
        Public Shared Function GetAllFileType(ByVal Query As TADOQuery, ByVal CategoryID As Integer) As TPartDataManagerFileTypeArray
            Query.DatasetClear()
            Query.SQLClear()
            Query.SQL = "SELECT COUNT(*) AS CNT FROM t_part_data_manager_file_type WHERE category=?"
            Query.SetAdapter()
            Select Case CategoryID
                Case 1 : Query.SetParam.SelectCommand.Parameters.Add("@category", OleDb.OleDbType.TinyInt).Value = 1
                Case 2 : Query.SetParam.SelectCommand.Parameters.Add("@category", OleDb.OleDbType.TinyInt).Value = 2
            End Select
            Query.Open()
            Dim Count As Integer = Query.DataTable.Rows(0).Item("CNT")
            Query.DatasetClear()
            Query.SQLClear()

            Dim FileTypeArray As New TPartDataManagerFileTypeArray(Count)

            Try
                Query.DatasetClear()
                Query.SQLClear()
                Query.SQL = "SELECT * FROM t_part_data_manager_file_type WHERE category=?"
                Query.SetAdapter()
                Select Case CategoryID
                    Case 1 : Query.SetParam.SelectCommand.Parameters.Add("@category", OleDb.OleDbType.TinyInt).Value = 1
                    Case 2 : Query.SetParam.SelectCommand.Parameters.Add("@category", OleDb.OleDbType.TinyInt).Value = 2
                End Select
                Query.Open()
                For i As Integer = 0 To Query.DataTable.Rows.Count - 1
                    FileTypeArray(i).ID = Query.DataTable.Rows(i).Item("id")
                    FileTypeArray(i).caption = Query.DataTable.Rows(i).Item("caption").ToString
                    FileTypeArray(i).version = Query.DataTable.Rows(i).Item("version").ToString
                    FileTypeArray(i).categoryID = Query.DataTable.Rows(i).Item("category")
                    FileTypeArray(i).ext = Query.DataTable.Rows(i).Item("ext").ToString
                Next
            Catch ex As Exception
                MessageBox.Show(ex.Message, "PartDataManager.vb: TPartDataManagerConfig.GetAllFileType")
            Finally
                Query.DatasetClear()
                Query.SQLClear()
            End Try
            Return FileTypeArray
        End Function

        ''' <summary>
        ''' Same count-then-fill scheme for view types, ordered by id.
        ''' </summary>
        Public Shared Function GetAllViewType(ByVal Query As TADOQuery) As TPartDataManagerViewTypeArray
            Query.DatasetClear()
            Query.SQLClear()
            Query.SQL = "SELECT COUNT(*) AS CNT FROM t_part_data_manager_view_type"
            Query.SetAdapter()
            Query.Open()
            Dim Count As Integer = Query.DataTable.Rows(0).Item("CNT")
            Query.DatasetClear()
            Query.SQLClear()

            Dim ViewTypeArray As New TPartDataManagerViewTypeArray(Count)

            Try
                Query.DatasetClear()
                Query.SQLClear()
                Query.SQL = "SELECT * FROM t_part_data_manager_view_type ORDER BY id"
                Query.SetAdapter()
                Query.Open()
                For i As Integer = 0 To Query.DataTable.Rows.Count - 1
                    ViewTypeArray(i).ID = Query.DataTable.Rows(i).Item("id")
                    ViewTypeArray(i).Caption = Query.DataTable.Rows(i).Item("caption").ToString
                    ViewTypeArray(i).View = Query.DataTable.Rows(i).Item("view").ToString
                Next
            Catch ex As Exception
                MessageBox.Show(ex.Message, "PartDataManager.vb: TPartDataManagerConfig.GetAllFileType")
            Finally
                Query.DatasetClear()
                Query.SQLClear()
            End Try
            Return ViewTypeArray
        End Function

        ''' <summary>
        ''' The loop keeps the ext of the last matching row; if no row matches, Rtn stays the empty
        ''' string.
        ''' </summary>
        Public Shared Function GetExt(ByVal FileTypeID As Integer, ByVal Query As TADOQuery) As String
            Dim Rtn As String = ""
            Query.DatasetClear()
            Query.SQLClear()
            Query.SQL = "SELECT ext FROM t_part_data_manager_file_type WHERE ID=?"
            Query.SetAdapter()
            Query.SetParam.SelectCommand.Parameters.Add("@ID", OleDb.OleDbType.TinyInt).Value = FileTypeID
            Query.Open()
            For i As Integer = 0 To Query.DataTable.Rows.Count - 1
                Rtn = Query.DataTable.Rows(i).Item("ext").ToString
            Next
            Query.DatasetClear()
            Query.SQLClear()
            ' Adds a leading dot only to a non-empty value that lacks one: "stp" becomes ".stp",
            ' while ".stp" and "" are returned as they are.
            If Rtn.Length > 0 And Not (Left(Rtn, 1) = ".") Then
                Rtn = "." & Rtn
            End If
            Return Rtn
        End Function

        ''' <summary>
        ''' Returns True when at least one t_partcommunity_url row has lina equal to Motor. The
        ''' return value is set only inside the loop, so a zero count, or an error reported in a
        ''' message box, leaves it False.
        ''' </summary>
        Public Shared Function IsExistMotor(ByVal Motor As String, ByVal Query As TADOQuery) As Boolean
            Try
                Query.DatasetClear()
                Query.SQLClear()
                Query.SQL = "SELECT COUNT(*) AS CNT FROM t_partcommunity_url WHERE lina=?"
                Query.SetAdapter()
                Query.SetParam.SelectCommand.Parameters.Add("@lina", OleDb.OleDbType.VarChar).Value = Motor
                Query.Open()
                Dim Count As Integer
                For i As Integer = 0 To Query.DataTable.Rows.Count - 1
                    Count = Query.DataTable.Rows(i).Item("CNT")
                    If Count > 0 Then IsExistMotor = True
                Next
            Catch ex As Exception
                MessageBox.Show(ex.Message, "PartDataManager.vb: TPartDataManagerConfig.IsExistMotor")
            Finally
                Query.DatasetClear()
                Query.SQLClear()
            End Try
        End Function

    End Class

    '---------------------------------------------------------------------------------------------
    '-- TCadMotor 
    '--
    '---------------------------------------------------------------------------------------------
    Public Class TCadMotor
        ''' <summary>
        ''' Reads connector from the motors rows whose number equals Motor, parsing each value as
        ''' text into the return value, so the last row decides. Boolean.TryParse accepts only
        ''' "True" or "False" text in any case; any other value, no matching row, or an error gives
        ''' False.
        ''' </summary>
        Public Shared Function HasConnector(ByVal Motor As String, ByVal Query As TADOQuery) As Boolean
            Try
                Query.DatasetClear()
                Query.SQLClear()
                Query.SQL = "SELECT connector FROM motors WHERE number=?"
                Query.SetAdapter()
                Query.SetParam.SelectCommand.Parameters.Add("@number", OleDb.OleDbType.VarChar).Value = Motor
                Query.Open()
                For i As Integer = 0 To Query.DataTable.Rows.Count - 1
                    Boolean.TryParse(Query.DataTable.Rows(i).Item("connector"), HasConnector)
                Next
            Catch ex As Exception
                MessageBox.Show(ex.Message, "PartDataManager.vb: TCadMotor.HasConnector")
            Finally
                Query.DatasetClear()
                Query.SQLClear()
            End Try
        End Function
    End Class

End Class
