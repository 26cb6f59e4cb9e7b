' Holds the nested data types and event handlers for a user control where the user picks a motor
' series, amplifier and power-cable option. TMotorFunction loads its visible series rows from
' t_motor_series into TMotorSeries objects through a TADOQuery. The combo box commit handlers pass
' one field of FMotorSearchHash to ComboBoxToUpdate. The amplifier number combo holds
' DictionaryEntry items whose Value is the chosen motor record, and ChangeComboBoxWithPowerCable
' rebuilds that combo. The power cable combo's index 0 means without cable and index 1 means with
' cable, matching the motor's IsWithCable flag.
Imports Elvira.Utility
Imports Elvira.Utility.TFormater
Imports System.Collections.Generic
Imports System.ComponentModel

Partial Public Class FrameSelectOptionSeries
    Inherits System.Windows.Forms.UserControl

#Region "Type Define"
    ''' <summary>
    ''' A radio button that carries a name, an SQL where fragment and phase and supply numbers, all
    ''' set only through the constructor.
    ''' </summary>
    Public Class TRadioGroupAmp
        Inherits RadioButton
        Public Name_ As String
        Public SqlWhere As String
        Public Phase As Integer
        Public Supply As Integer
        Public Sub New(ByVal InName As String, ByVal InSqlWhere As String, ByVal InPhase As Integer, ByVal InSupply As Integer)
            Name_ = InName
            SqlWhere = InSqlWhere
            Phase = InPhase
            Supply = InSupply
        End Sub
    End Class
    ''' <summary>
    ''' One row of t_motor_series, filled by LoadSeries from tms_cd, tms_name, tms_feature,
    ''' tms_option_image and tms_interface.
    ''' </summary>
    Public Class TMotorSeries
        Public MotorSeriesName As String
        Public MotorSeriesID As Integer
        Public MotorFeature As String
        Public MotorImage As String
        Public MotorInterface As String
        Public Sub New(ByVal ID As Integer, ByVal Name As String, ByVal Feature As String, ByVal Image As String, ByVal MotorIF As String)
            MotorSeriesID = ID
            MotorSeriesName = Name
            MotorFeature = Feature
            MotorImage = Image
            MotorInterface = MotorIF
        End Sub
    End Class
    ''' <summary>
    ''' Its ID is the tms_mmf_cd value that picks its series. FMotorSeriesList is typed List(Of
    ''' Object), but LoadSeries fills it only with TMotorSeries.
    ''' </summary>
    Public Class TMotorFunction
        Private FName As String
        Private FID As Integer
        Private FFeature As String
        Public FMotorSeriesList As List(Of Object)
        Public Sub New(ByVal ID As Integer, ByVal Name As String, ByVal Feature As String)
            FID = ID
            FName = Name
            FFeature = Feature
            FMotorSeriesList = New List(Of Object)
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return FName
            End Get
        End Property

        Public ReadOnly Property ID As Integer
            Get
                Return FID
            End Get
        End Property

        Public ReadOnly Property Feature As String
            Get
                Return FFeature
            End Get
        End Property

        ''' <summary>
        ''' Replaces the list with this function's series that have tms_hide=0, in tms_orderby
        ''' order. The caller's query is cleared before and after, so it can be reused by other
        ''' loads.
        ''' </summary>
        Public Sub LoadSeries(ByVal Query As TADOQuery)
            Dim I As Integer

            Query.DatasetClear()
            Query.SQLClear()
            Query.SQL = "SELECT * FROM t_motor_series WHERE tms_mmf_cd=? AND tms_hide=0 ORDER BY tms_orderby"
            Query.SetAdapter()
            ' OleDb binds ? parameters by position, not by name, and the integer ID is sent as a
            ' VarChar string.
            Query.SetParam.SelectCommand.Parameters.Add("@tms_mmf_cd", OleDb.OleDbType.VarChar).Value = FID.ToString()
            Query.Open()

            For I = 0 To FMotorSeriesList.Count - 1
                FMotorSeriesList.Item(I) = ""
            Next I

            ' Emptying the list first means repeated calls don't pile up duplicate series.
            FMotorSeriesList.Clear()
            For I = 0 To Query.DataTable.Rows.Count - 1
                ' CStr throws on a DBNull column, so a null in any of these fields stops the loop
                ' and leaves the list only partly filled.
                FMotorSeriesList.Add(New TMotorSeries(CInt(Query.DataTable.Rows(I)("tms_cd")), CStr(Query.DataTable.Rows(I)("tms_name")), CStr(Query.DataTable.Rows(I)("tms_feature")), CStr(Query.DataTable.Rows(I)("tms_option_image")), CStr(Query.DataTable.Rows(I)("tms_interface"))))
            Next I
            Query.DatasetClear()
            Query.SQLClear()
        End Sub
    End Class

    ''' <summary>
    ''' One integer slot per search criterion; each commit handler passes its own slot to
    ''' ComboBoxToUpdate.
    ''' </summary>
    Public Structure TMotorSearchHash
        Public Output As Integer
        Public Phase As Integer
        Public Supply As Integer
        Public Brake As Integer
        Public Encoder As Integer
        Public Gear As Integer
        Public OilSeal As Integer
        Public MotorShaft As Integer
        Public GearType As Integer
        Public GearRate As Integer
        Public GearShaft As Integer
    End Structure

    ''' <summary>
    ''' As a structure it is copied by value, but copies still share the same ListName list and
    ''' ComboName control.
    ''' </summary>
    Public Structure TMotorSearchRecord
        Public ListName As List(Of String)
        Public ComboName As ComboBox
        Public CurrentSelectID As Integer
        Public XMLName As String
        Public MotorSqlSelect As String
        Public SqlSelect As String
        Public SqlFromJoin As String
        Public SqlWhere1 As String
        Public SqlWhere2 As String
        Public SqlOrderBy As String
        Public SqlSearchSqlWhere As Integer()
    End Structure
#End Region


#Region "Variable Define"

#End Region


    ''' <summary>
    ''' SelectionChangeCommitted fires only on user changes, so setting SelectedIndex in code does
    ''' not run this handler.
    ''' </summary>
    Private Sub ComboBoxGearRateChange(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxGearRate.SelectionChangeCommitted
        Call ComboBoxToUpdate(FMotorSearchHash.GearRate)
    End Sub

    ''' <summary>
    ''' The tooltip shows the full current text, which a narrow combo may cut off.
    ''' </summary>
    Private Sub ComboBoxGearRate_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxGearRate.MouseHover
        ToolTip1.SetToolTip(ComboBoxGearRate, ComboBoxGearRate.Text)
    End Sub
    Private Sub ComboBoxGearShaftChange(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxGearShaft.SelectionChangeCommitted
        Call ComboBoxToUpdate(FMotorSearchHash.GearShaft)
    End Sub

    Private Sub ComboBoxGearShaft_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxGearShaft.MouseHover
        ToolTip1.SetToolTip(ComboBoxGearShaft, ComboBoxGearShaft.Text)
    End Sub
    Private Sub ComboBoxAmpNumberChange(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxAmpNumber.SelectionChangeCommitted
        Dim Current As Object

        Current = ComboBoxAmpNumber.SelectedItem
        ' Every item must be a DictionaryEntry, as ChangeComboBoxWithPowerCable adds them, or
        ' DirectCast throws.
        FCurrentSelectMotor = DirectCast(Current, DictionaryEntry).Value

        StaticTextMotorNumber.Text = FCurrentSelectMotor.Model

        ' A zero price is not shown, and the box is left empty.
        If (FCurrentSelectMotor.MotorPrice <> 0) Then
            StaticTextMotorPrice.Text = FMoneySymbol & TFormater.Output.FormatFloat("{0:#,##0}", FCurrentSelectMotor.MotorPrice)
        Else
            StaticTextMotorPrice.Text = ""
        End If

        StaticTextAmpFeature.Text = FCurrentSelectMotor.Amplifier

        ' With a zero AmpPrice the label keeps its earlier text, unlike the motor price, which is
        ' blanked. The zero test checks AmpPrice even when AmpPrice2 is the one shown.
        If (FCurrentSelectMotor.AmpPrice <> 0) Then
            If FCurrentSelectMotor.IsWithCable Then
                StaticTextAmpPrice.Text = FMoneySymbol & TFormater.Output.FormatFloat("{0:#,##0}", FCurrentSelectMotor.AmpPrice2)
            Else
                StaticTextAmpPrice.Text = FMoneySymbol & TFormater.Output.FormatFloat("{0:#,##0}", FCurrentSelectMotor.AmpPrice)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Appends a blank entry and then column 0 of each row, in OrderBy order, to Master without
    ''' removing what is already there. The arguments are concatenated straight into the SQL, so
    ''' each must be a valid SQL fragment.
    ''' </summary>
    Sub LoadMaster(ByVal Master As List(Of String), ByVal sSelect As String, ByVal From As String, ByVal OrderBy As String)
        Dim I As Integer
        Dim Query As TADOQuery
        Dim Connection As OleDb.OleDbConnection

        Master.Add("")
        Connection = New OleDb.OleDbConnection()
        Connection = FormMain.ADOConnection

        Query = New TADOQuery(Connection)

        Query.DatasetClear()
        Query.SQLClear()
        Query.SQL = "SELECT " & sSelect & " FROM " & From & " ORDER BY " & OrderBy
        Query.SetAdapter()
        Query.Open()

        For I = 0 To Query.DataTable.Rows.Count - 1
            Master.Add(CStr(Query.DataTable.Rows(I).Item(0)))
        Next I

        Query.DatasetClear()
        Query.SQLClear()
    End Sub

    Private Sub ComboBoxWithPowerCable_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxWithPowerCable.SelectionChangeCommitted
        ' Nothing is reloaded when the choice already matches the motor: index 0 with IsWithCable
        ' False, or index 1 with IsWithCable True.
        If Me.FCurrentSelectMotor.IsWithCable = False And Me.ComboBoxWithPowerCable.SelectedIndex = 0 Then Return
        If Me.FCurrentSelectMotor.IsWithCable = True And Me.ComboBoxWithPowerCable.SelectedIndex = 1 Then Return

        Call ClearSearchWhere()
        Call UpdateSearchComboBox()
    End Sub


    ''' <summary>
    ''' Picks the amplifier model and price columns for the cable choice, looks up the price, sets
    ''' the amp price label, and leaves the amp combo holding one entry for the current motor.
    ''' </summary>
    Private Sub ChangeComboBoxWithPowerCable()
        Dim Price As String
        Dim MotorAmpWhere As String
        Dim Ampfield As String
        Dim Pricefield As String

        If Me.FCurrentSelectMotor Is Nothing Then Return

        Price = ""
        MotorAmpWhere = ""
        If Me.ComboBoxWithPowerCable.SelectedIndex = 0 Then
            MotorAmpWhere = Me.FCurrentSelectMotor.Amplifier1
            Me.FCurrentSelectMotor.IsWithCable = False
            Ampfield = "map_model"
            Pricefield = "map_price"
        Else
            MotorAmpWhere = Me.FCurrentSelectMotor.Amplifier2
            Me.FCurrentSelectMotor.IsWithCable = True
            Ampfield = "map_model2"
            Pricefield = "map_price2"
        End If

        FQuery.DatasetClear()
        FQuery.SQLClear()
        ' The column name is concatenated into the SQL, but it is always one of the two fixed
        ' names chosen above. The model value is passed as a parameter.
        FQuery.SQL = "SELECT * FROM m_amplifier_price WHERE  " + Ampfield + "=? order by map_cd"
        FQuery.SetAdapter()
        FQuery.SetParam.SelectCommand.Parameters.Add("@" & Ampfield, OleDb.OleDbType.VarChar).Value = MotorAmpWhere
        FQuery.Open()
        ' At least one row must match, because the price is read from the first row in map_cd
        ' order.
        Price = CStr(FQuery.DataTable.Rows(0).Item(Pricefield))
        FQuery.DatasetClear()
        FQuery.SQLClear()

        Me.StaticTextAmpPrice.Text = FMoneySymbol & TFormater.Output.FormatFloat("{0:#,##0}", CDbl(Price))

        Me.ComboBoxAmpNumber.Items.Clear()
        If Me.ComboBoxWithPowerCable.SelectedIndex = 0 Then
            Me.ComboBoxAmpNumber.Items.Add(New DictionaryEntry(Me.FCurrentSelectMotor.Amplifier1, Me.FCurrentSelectMotor))
        Else
            Me.ComboBoxAmpNumber.Items.Add(New DictionaryEntry(Me.FCurrentSelectMotor.Amplifier2, Me.FCurrentSelectMotor))
        End If

        ' Setting SelectedIndex in code does not raise SelectionChangeCommitted, so
        ' ComboBoxAmpNumberChange does not run here. Only the amp price label is refreshed.
        Me.ComboBoxAmpNumber.SelectedIndex = 0
    End Sub

    Private Sub ComboBoxMotorSeries_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxMotorSeries.SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Same hover tooltip as the gear combos, so long series names can be read in full.
    ''' </summary>
    Private Sub ComboBoxMotorSeries_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxMotorSeries.MouseHover
        ToolTip1.SetToolTip(ComboBoxMotorSeries, ComboBoxMotorSeries.Text)
    End Sub

    Private Sub ComboBoxOutput_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxOutput.SelectedIndexChanged

    End Sub
End Class
