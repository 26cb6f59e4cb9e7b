' Runs one OleDb query: SQL text is built up, SetAdapter opens the connection and makes an
' adapter, SetParam exposes it for parameters, and Open fills a fresh DataSet, then disposes the
' adapter and closes the connection. Errors are shown in message boxes instead of thrown.
Option Compare Text

Imports System.Data.OleDb

Public Class TADOQuery
  Private _adapter As OleDbDataAdapter
  Private _con As OleDbConnection
  Private _dataset As DataSet
  Private _sql As String

  ''' <param name="ADOconnection">ADOconnectionオブジェクト</param>
  Public Sub New(ByVal ADOconnection As OleDbConnection)
    _con = ADOconnection
  End Sub

  ''' <summary>SQL文プロパティ</summary>
  Public Property SQL As String
    Get
      Return _sql
    End Get
    Set(ByVal value As String)
      ' Appends rather than replaces, with no separator: setting "SELECT *" then " FROM T" gives
      ' "SELECT * FROM T"; SQLClear starts over.
      _sql += value
    End Set
  End Property

  ''' <summary>SQL文を一括設定</summary>
  ''' <param name="SqlState">SQL文のList(Of String)形式</param>
  Public Sub SQLAssign(ByVal SqlState As List(Of String))
    For i As Integer = 0 To SqlState.Count - 1
      SQL = SqlState(i)
    Next i
  End Sub

  ''' <summary>SQL文のクリア</summary>
  Public Sub SQLClear()
    _sql = ""
  End Sub

  ''' <summary>DataSetのクリア</summary>
  Public Sub DatasetClear()
    If Not IsNothing(_dataset) Then
      For Each dt As DataTable In _dataset.Tables
        dt.Clear()
        dt.Dispose()
      Next
      _dataset.Dispose()
    End If

  End Sub

  ''' <summary>初期設定</summary>
  Public Sub SetAdapter()
    Try
      _con.Open()
    Catch ex As Exception
      MsgBox(ex.Message)
      Exit Sub
    End Try

    Try
      ' Uses _sql as it stands now, so the SQL must be complete before this call.
      _adapter = New OleDbDataAdapter(_sql, _con)
    Catch ex As Exception
      MsgBox(ex.Message)
      _adapter.Dispose()
    End Try
  End Sub

  'パラメータ設定部
  Public ReadOnly Property SetParam As OleDbDataAdapter
    Get
      If IsNothing(_adapter) Then
        MsgBox("SetAdapterを行っていないか、正常に行われていません。")
        Return _adapter
      End If
      Return _adapter
    End Get
  End Property

  ''' <summary>オープン</summary>
  Public Sub Open()
    Try
      _dataset = New DataSet
      _adapter.Fill(_dataset)
    Catch ex As Exception
      MsgBox(ex.Message)
    Finally
      ' Runs whether or not Fill succeeded, releasing the adapter and closing the connection after
      ' every Open.
      If Not IsNothing(_adapter) Then _adapter.Dispose()
      _con.Close()
    End Try
  End Sub

  ''' <summary>データセットプロパティ</summary>
  Public ReadOnly Property Dataset As DataSet
    Get
      Return _dataset
    End Get
  End Property

  ''' <summary>データテーブルプロパティ</summary>
  Public ReadOnly Property DataTable As DataTable
    Get
      Try
        ' Zero or several result tables give Nothing; before any Open, _dataset is Nothing and the
        ' caught exception also gives Nothing.
        If _dataset.Tables.Count = 1 Then
          Return _dataset.Tables(0)
        Else
          Return Nothing
        End If
      Catch ex As Exception
        MsgBox(ex.Message)
        Return Nothing
      End Try
    End Get
  End Property
End Class
