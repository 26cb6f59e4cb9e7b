' Keeps one shared TMaterialManager that caches, per measure class ID, the materials read from the
' database. GetInstance creates the instance on first use and stores it in
' Material._InternalUse.FMaterialManager. GetMaterialList serves cached lists and calls
' LoadMaterialList on a miss. LoadMaterialList runs two queries on the same TADOQuery: the first
' resolves the material class code, the second reads that class's materials, and the result is
' cached before it is returned.
Imports System.Data.OleDb

Namespace Material
    Public Class _InternalUse
        ''' <summary>
        ''' Holds the single manager returned by TMaterialManager.GetInstance; it stays Nothing
        ''' until the first call.
        ''' </summary>
        Public Shared FMaterialManager As TMaterialManager
    End Class
End Namespace

Public Class TMaterialManager
    Implements IDisposable
    ''' <summary>
    ''' Cache keyed by the measure class ID as text, so every lookup for that ID hands out the same
    ''' List object.
    ''' </summary>
    Private FMaterialList As SortedList(Of String, List(Of TMaterial))
    ''' <summary>
    ''' Query supplied to the first GetInstance call and reused for every load; its SQL and data are
    ''' cleared before and after each load.
    ''' </summary>
    Private FQuery As TADOQuery

#Region "    Constructor    "
    Private Sub New(ByVal Query As TADOQuery)
        FQuery = Query
        FMaterialList = New SortedList(Of String, List(Of TMaterial))
    End Sub
#End Region
    '初回を取得した時にmaterial_classリストをロードする
    Private Function LoadMaterialList(ByVal MeasureClassID As Integer) As List(Of TMaterial)
        Dim ClassID As Integer
        '原材料クラスリストの取得
        Dim MaterialList As New List(Of TMaterial)

        '-------------------------------------------------------
        'macineのmeasure_classでmaterial_classIDを取得する
        FQuery.DatasetClear()
        FQuery.SQLClear()
        FQuery.SQL = "SELECT muc_mmc_cd "
        FQuery.SQL = "FROM m_machine_unit_class INNER JOIN t_machine_unit_value ON m_machine_unit_class.muc_cd = t_machine_unit_value.muv_muc_cd "
        FQuery.SQL = "WHERE t_machine_unit_value.muv_cd=?"
        FQuery.SetAdapter()
        FQuery.SetParam.SelectCommand.Parameters.Add("@t_machine_unit_value.muv_cd", OleDbType.Integer).Value = MeasureClassID
        FQuery.Open()
        ' With no matching row, an empty list is still cached under the ID, so later calls return
        ' it without querying again.
        If FQuery.DataTable.Rows.Count = 0 Then
            FMaterialList.Add(MeasureClassID.ToString, MaterialList)
            FQuery.DatasetClear()
            FQuery.SQLClear()

            Return MaterialList
        End If

        ' A DBNull class code becomes 0, so the second query still runs, with "0" as its
        ' parameter.
        If IsDBNull(FQuery.DataTable.Rows(0)(0)) = True Then
            ClassID = 0
        Else
            ClassID = FQuery.DataTable.Rows(0)(0)
        End If
        '--------------------------------------------------------
        '原材料クラスリストの取得
        FQuery.DatasetClear()
        FQuery.SQLClear()
        FQuery.SQL = "SELECT mmm_cd, mmm_name, mmm_value, mmm_muv_cd "
        FQuery.SQL = "FROM m_machine_material_class INNER JOIN m_machine_material ON m_machine_material_class.mmc_cd = m_machine_material.mmm_mmc_cd "
        FQuery.SQL = "WHERE m_machine_material_class.mmc_cd=? "
        FQuery.SQL = "ORDER BY m_machine_material_class.mmc_cd, m_machine_material.mmm_cd"
        FQuery.SetAdapter()
        ' The integer class code is bound as text, e.g. ClassID 5 goes in as "5".
        FQuery.SetParam.SelectCommand.Parameters.Add("@m_machine_material_class.mmc_cd", OleDbType.VarChar).Value = ClassID.ToString()
        FQuery.Open()

        For Index As Integer = 0 To FQuery.DataTable.Rows.Count - 1
            MaterialList.Add(New TMaterial(FQuery.DataTable.Rows(Index)("mmm_cd"),
                                           FQuery.DataTable.Rows(Index)("mmm_name").ToString,
                                           FQuery.DataTable.Rows(Index)("mmm_value"),
                                           FQuery.DataTable.Rows(Index)("mmm_muv_cd")))
        Next

        ' SortedList.Add throws on a duplicate key, but GetMaterialList only calls this after
        ' IndexOfKey found no entry, so the ID is new here.
        FMaterialList.Add(MeasureClassID.ToString, MaterialList)
        FQuery.DatasetClear()
        FQuery.SQLClear()

        Return MaterialList
    End Function

#Region "    public methods    "
    ''' <summary>
    ''' The Query argument is used only when the instance is first created and is ignored on later
    ''' calls.
    ''' </summary>
    Public Shared Function GetInstance(ByVal Query As TADOQuery) As TMaterialManager
        If IsNothing(Material._InternalUse.FMaterialManager) = True Then
            Material._InternalUse.FMaterialManager = New TMaterialManager(Query)
        End If

        Return Material._InternalUse.FMaterialManager
    End Function

    '原材料クラスリストの取得
    Public Function GetMaterialList(MeasureClassID As Integer) As List(Of TMaterial)
        Dim Index As Integer
        Dim MaterialList As List(Of TMaterial)

        ' A miss (-1) triggers the database load. A hit returns the cached list, so callers that
        ' modify it change the cache.
        Index = FMaterialList.IndexOfKey(MeasureClassID.ToString)
        If Index = -1 Then
            'まだロードされていない時の処理
            Return LoadMaterialList(MeasureClassID)

        Else

            MaterialList = Nothing
            FMaterialList.TryGetValue(MeasureClassID.ToString, MaterialList)

            Return MaterialList
        End If

    End Function
#End Region

#Region "IDisposable Support"
    Private disposedValue As Boolean

    ''' <summary>
    ''' Clears every cached list and then drops the cache; after this, GetMaterialList would
    ''' dereference Nothing, so the instance must not be used again.
    ''' </summary>
    Protected Overridable Overloads Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                Dim MaterialList As List(Of TMaterial)
                Dim Material As TMaterial

                For Index = 0 To FMaterialList.Count - 1
                    MaterialList = FMaterialList.Values(Index)
                    For MaterialIndex = 0 To MaterialList.Count - 1
                        Material = MaterialList(MaterialIndex)
                        Material = Nothing 'Class
                    Next

                    MaterialList.Clear()
                    MaterialList = Nothing 'List(Of TMaterial)
                Next

                FMaterialList.Clear()
                FMaterialList = Nothing
            End If
        End If

        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "

    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

#End Region

#End Region

End Class
