' Holds one motor function's ID, name and feature text, plus its motor series. LoadSeries fills
' that list from t_motor_series through a caller-supplied TADOQuery, clearing the query before and
' after use so it can be shared.
Imports System.Data.OleDb
Public Class TMotorFunction
    Private FName As String
    Private FID As Integer
    Private FFeature As String
    Private FMotorSeriesList As List(Of TMotorSeries)

    Public Sub New(ID As Integer, Name As String, Feature As String)
        FID = ID
        FName = Name
        FFeature = Feature
        FMotorSeriesList = New List(Of TMotorSeries)
    End Sub

    Public Property Name() As String
        Get
            Name = FName
        End Get
        Set(value As String)
            FName = value
        End Set
    End Property

    Public Property ID() As Integer
        Get
            ID = FID
        End Get
        Set(value As Integer)
            FID = value
        End Set
    End Property

    Public Property Feature() As String
        Get
            Feature = FFeature
        End Get
        Set(value As String)
            FFeature = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the internal list itself, so its contents change whenever LoadSeries runs again.
    ''' </summary>
    Public ReadOnly Property MotorSeriesList() As List(Of TMotorSeries)
        Get
            MotorSeriesList = FMotorSeriesList
        End Get
    End Property

    Public Sub LoadSeries(Query As TADOQuery)
        'Select Series
        Call Query.DatasetClear()
        Call Query.SQLClear()
        Query.SQL = "SELECT * FROM t_motor_series WHERE tms_mmf_cd=MOTOR_FUNCTION_ID AND tms_hide=0 ORDER BY tms_orderby"
        Call Query.SetAdapter()
        ' Bound after SetAdapter because it goes onto the adapter's select command; the ID is sent
        ' as text.
        Query.SetParam.SelectCommand.Parameters.Add("@MOTOR_FUNCTION_ID", OleDbType.VarChar).Value = FID.ToString
        Query.Open()

        ' Cleared first so a reload replaces the series instead of appending duplicates.
        Me.FMotorSeriesList.Clear()
        For i As Integer = 0 To Query.DataTable.Rows.Count - 1
            ' Each non-hidden row becomes one TMotorSeries in tms_orderby order; a null in any of
            ' these columns makes CInt or CStr throw.
            FMotorSeriesList.Add(New TMotorSeries(
                                 CInt(Query.DataTable.Rows(i)("tms_cd")),
                                 CStr(Query.DataTable.Rows(i)("tms_name")),
                                 CStr(Query.DataTable.Rows(i)("tms_feature")),
                                 CStr(Query.DataTable.Rows(i)("tms_image")),
                                 CStr(Query.DataTable.Rows(i)("tms_interface"))))
        Next i
        Call Query.DatasetClear()
        Call Query.SQLClear()
    End Sub

End Class
