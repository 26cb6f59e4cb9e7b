''' <summary>
''' Loads every name/value pair of s_physicalconstant into a sorted list held by a shared
''' TPhysicalConstant instance. The class serves the values by index, by name, or as "name=value"
''' lines. GetInstance builds the instance on first use with the caller's query, and Dispose clears
''' the list and the shared reference, so the next GetInstance reads the table again.
''' </summary>
Public Class PhysicalConstant
    ''' <summary>
    ''' 物理定数の一部
    ''' </summary>
    ''' <remarks></remarks>
    Public Class TPhysicalConstant
        Implements IDisposable
        ''' <summary>物理定数のデータを保存するリスト</summary>
        Private FValueList As New Generic.SortedList(Of String, String)

        ''' <summary>コンストラクタ</summary>
        ''' <param name="Query">値設定用のクエリコンポーネント</param>
        ''' <remarks></remarks>
        Private Sub New(ByVal Query As Elvira.TADOQuery)
            ' Values are kept as the text ToString renders. A duplicate cons_name makes
            ' SortedList.Add throw before the query is cleared, and GetInstance then stores
            ' nothing.
            Dim Name, Value As String
            Query.DatasetClear()
            Query.SQLClear()
            Query.SQL = "select cons_name,cons_value from s_physicalconstant"
            Query.SetAdapter()
            Query.Open()
            For i As Integer = 0 To Query.DataTable.Rows.Count - 1
                Name = Query.DataTable.Rows(i).Item("cons_name").ToString
                Value = Query.DataTable.Rows(i).Item("cons_value").ToString
                FValueList.Add(Name, Value)
            Next
            Query.DatasetClear()
            Query.SQLClear()
        End Sub

        ''' <summary>インスタンス生成処理</summary>
        ''' <param name="Query">データ取得用ADOクエリコンポーネント</param>
        Public Shared Function GetInstance(ByVal Query As TADOQuery) As TPhysicalConstant
            If IsNothing(FPhysicalConstant) Then
                FPhysicalConstant = New TPhysicalConstant(Query)
            End If
            Return FPhysicalConstant
        End Function

        ''' <summary>
        ''' 取得した物理定数の数
        ''' </summary>
        ''' <returns>物理定数の数</returns>
        Public Function Count() As Integer
            Return FValueList.Count
        End Function

        ''' <summary>
        ''' 物理定数の名称取得関数
        ''' </summary>
        ''' <param name="Index">id</param>
        ''' <returns>物理定数名</returns>
        Public Function Names(ByVal Index As Integer) As String
            ' Keys follow the list's sorted order, not table order; Index must be 0 to Count - 1,
            ' and anything outside that range throws.
            Return FValueList.Keys(Index)
        End Function

        ''' <summary>
        ''' 物理定数の値取得関数
        ''' </summary>
        ''' <param name="Name">取得したい物理定数の名称</param>
        ''' <returns>物理定数の値</returns>
        Public Function Value(ByVal Name As String) As String
            Dim Rtn As String = ""
            ' On a miss, TryGetValue sets Rtn to Nothing, so an unknown name returns Nothing
            ' rather than the initial empty string.
            FValueList.TryGetValue(Name, Rtn)
            Return Rtn
        End Function

        Public Function GetFormula() As String
            Dim FormulaHeader As String
            Dim List As New Generic.List(Of String)
            FormulaHeader = ""
            Dim Formula As String = ""

            ' For constants A=1 and B=2, the result is "A=1" and "B=2" joined by CRLF in key
            ' order; an empty list gives an empty string.
            For i As Integer = 0 To FValueList.Count - 1
                FormulaHeader = Names(i)
                Formula = Value(FormulaHeader)
                List.Add(FormulaHeader & "=" & Formula)
            Next

            Return String.Join(vbCrLf, List)
        End Function

#Region " IDisposable Support "
        Private disposedValue As Boolean ' 重複する呼び出しを検出するには
        Protected Overridable Sub Dispose(ByVal disposing As Boolean)
            ' Releases the shared field only when it still points at this instance, so disposing
            ' an older instance leaves a newer one in place.
            If Not Me.disposedValue Then
                If disposing Then
                    FValueList.Clear()
                    If FPhysicalConstant Is Me Then
                        FPhysicalConstant = Nothing
                    End If
                End If
            End If
            Me.disposedValue = True
        End Sub
        ' このコードは、破棄可能なパターンを正しく実装できるように Visual Basic によって追加されました。

        Public Sub Dispose() Implements IDisposable.Dispose
            ' このコードを変更しないでください。クリーンアップ コードを上の Dispose(ByVal disposing As Boolean) に記述します。
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub
#End Region
    End Class

    ''' <summary>物理定数保持用オブジェクト</summary>
    Public Shared FPhysicalConstant As TPhysicalConstant

End Class
