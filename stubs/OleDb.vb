' Stand-in for the Jet OLE DB provider (System.Data.OleDb, "Microsoft.Jet.OLEDB.4.0"): only the members the
' program calls. The Data Source of the connection string is opened as an SQLite file through Mono.Data.Sqlite;
' Jet's other options are left alone. Jet habits the given SQL relies on are kept: parameters bind by
' position whatever their names, and a bare name that matches no column is a parameter.
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

  Public Enum OleDbType
    [Integer] = 3
    TinyInt = 16
    VarChar = 200
  End Enum

  Public Class OleDbParameter
    Public Property ParameterName As String
    Public Property OleDbType As OleDbType
    Public Property Value As Object

    Public Sub New(name As String, dataType As OleDbType)
      ParameterName = name
      OleDbType = dataType
    End Sub
  End Class

  Public Class OleDbParameterCollection
    Inherits List(Of OleDbParameter)

    Public Overloads Function Add(value As OleDbParameter) As OleDbParameter
      MyBase.Add(value)
      Return value
    End Function

    Public Overloads Function Add(name As String, dataType As OleDbType) As OleDbParameter
      Return Add(New OleDbParameter(name, dataType))
    End Function
  End Class

  Public Class OleDbConnection
    Implements IDisposable
    Friend Sqlite As SqliteConnection

    Public Property ConnectionString As String = ""

    Public ReadOnly Property State As ConnectionState
      Get
        Return If(Sqlite Is Nothing, ConnectionState.Closed, ConnectionState.Open)
      End Get
    End Property

    Public Sub Open()
      If Sqlite IsNot Nothing Then Throw New InvalidOperationException("The connection was not closed. The connection's current state is open.")
      Dim Options As New Common.DbConnectionStringBuilder With {.ConnectionString = ConnectionString}
      Dim Con As New SqliteConnection("Data Source=" & CStr(Options("Data Source")) & ";FailIfMissing=True;Read Only=True")
      Con.Open()
      Sqlite = Con
    End Sub

    Public Sub Close()
      If Sqlite IsNot Nothing Then Sqlite.Dispose()
      Sqlite = Nothing
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
      Close()
    End Sub
  End Class

  Public Class OleDbCommand
    Public Property CommandText As String
    Public Property Connection As OleDbConnection
    Public ReadOnly Property Parameters As New OleDbParameterCollection

    Public Sub New(cmdText As String, con As OleDbConnection)
      CommandText = cmdText
      Connection = con
    End Sub
  End Class

  Public Class OleDbDataAdapter
    Implements IDisposable

    Public Property SelectCommand As OleDbCommand

    Public Sub New(selectCommandText As String, selectConnection As OleDbConnection)
      SelectCommand = New OleDbCommand(selectCommandText, selectConnection)
    End Sub

    Public Function Fill(dataSet As DataSet) As Integer
      Dim Con As OleDbConnection = SelectCommand.Connection
      Dim WasClosed As Boolean = Con.State = ConnectionState.Closed
      If WasClosed Then Con.Open()
      Try
        Dim Sql As String = SelectCommand.CommandText
        Do
          Try
            Using Cmd As New SqliteCommand(Sql, Con.Sqlite), Adapter As New SqliteDataAdapter(Cmd)
              For Each P As OleDbParameter In SelectCommand.Parameters
                Cmd.Parameters.Add(New SqliteParameter With {.Value = P.Value})
              Next
              Return Adapter.Fill(dataSet)
            End Using
          Catch ex As SqliteException
            ' Jet takes a name that matches no column for a parameter; if then too few values are given,
            ' SQLite refuses the command as Jet would.
            Dim Missing As Match = Regex.Match(ex.Message, "no such column: ([\w.]+)")
            If Not Missing.Success Then Throw
            Dim Name As String = Missing.Groups(1).Value
            Dim Before As String = Sql
            Sql = Regex.Replace(Sql, "'[^']*'|(?<![\w.])" & Regex.Escape(Name) & "(?![\w.])", Function(m) If(m.Value.StartsWith("'"), m.Value, "?"), RegexOptions.IgnoreCase)
            If Sql = Before Then Throw
          End Try
        Loop
      Finally
        If WasClosed Then Con.Close()
      End Try
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub
  End Class

End Namespace
