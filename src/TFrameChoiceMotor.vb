' Declares the child controls and private state of a motor-selection user control, and releases
' its component container when the control is disposed. The control fields are declared
' WithEvents, so methods of this class can bind to their events with Handles clauses. The other
' fields hold the query object, motor and function lists, search records, display conditions,
' master value lists and the currently selected option strings. Dispose is the only method
' declared here.
Imports System.Collections.Generic
Imports System.Data.OleDb
Imports ColorMessage


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class TFrameChoiceMotor
    Inherits System.Windows.Forms.UserControl

    'UserControl は、コンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes sure the base UserControl disposal still runs if disposing the
        ' component container throws.
        Try
            ' Components are released only on an explicit Dispose call (disposing True), not
            ' during finalization, and a container that was never created (Nothing) is skipped.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Base disposal runs on both the explicit and finalizer paths and receives the same
            ' flag.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these fields are WithEvents, assigning a new control to one moves any Handles-bound
    ''' event subscriptions from the old instance to the new one.
    ''' </summary>
    Friend WithEvents LabelChoiceFunction As System.Windows.Forms.Label
    Friend WithEvents LabelChoiceSeries As System.Windows.Forms.Label
    Friend WithEvents ListBoxMotorFunction As System.Windows.Forms.ListBox
    Friend WithEvents ListBoxMotorSeries As System.Windows.Forms.ListBox
    Friend WithEvents MemoFeature As System.Windows.Forms.TextBox
    Friend WithEvents ImageMotor As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBoxSearchItem As System.Windows.Forms.GroupBox
    Friend WithEvents LabelGearShaft As System.Windows.Forms.Label
    Friend WithEvents LabelGearRate As System.Windows.Forms.Label
    Friend WithEvents LabelGearType As System.Windows.Forms.Label
    Friend WithEvents LabelGear As System.Windows.Forms.Label
    Friend WithEvents LabelEncoder As System.Windows.Forms.Label
    Friend WithEvents LabelMotorShaft As System.Windows.Forms.Label
    Friend WithEvents LabelOilSeal As System.Windows.Forms.Label
    Friend WithEvents LabelBrake As System.Windows.Forms.Label
    Friend WithEvents LabelSupply As System.Windows.Forms.Label
    Friend WithEvents LabelPhase As System.Windows.Forms.Label
    Friend WithEvents ComboBoxMotorShaft As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxOilSeal As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxBrake As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxSupply As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxPhase As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxGearShaft As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxGearRate As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxGearType As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxGear As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxEncoder As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBoxSearchInput As System.Windows.Forms.GroupBox
    Friend WithEvents LabelStoppingAccuracyPuls As System.Windows.Forms.Label
    Friend WithEvents TextStoppingAccuracy As System.Windows.Forms.TextBox
    Friend WithEvents EditPositionRange As System.Windows.Forms.TextBox
    Friend WithEvents EditInputSupply As System.Windows.Forms.TextBox
    Friend WithEvents LabelStoppingAccuracy As System.Windows.Forms.Label
    Friend WithEvents LabelPositionRangePulse As System.Windows.Forms.Label
    Friend WithEvents LabelPositionRangePuls As System.Windows.Forms.Label
    Friend WithEvents LabelPositionRange As System.Windows.Forms.Label
    Friend WithEvents LabelInputSupplyVoltage As System.Windows.Forms.Label
    Friend WithEvents LabelInputSupply As System.Windows.Forms.Label
    Friend WithEvents LabelStoppingAccuracymm As System.Windows.Forms.Label
    Friend WithEvents GroupBoxAdjudication As System.Windows.Forms.GroupBox
    Friend WithEvents BtnAdjudication As System.Windows.Forms.Button
    Friend WithEvents LabelTorqueAdjudicationLevel As System.Windows.Forms.Label
    Friend WithEvents TextBoxBevel2 As System.Windows.Forms.TextBox
    Friend WithEvents LabelMotorCount As System.Windows.Forms.Label
    Friend WithEvents LabelCorrespond As System.Windows.Forms.Label
    Friend WithEvents PanelMotorGrid As System.Windows.Forms.Panel
    Friend WithEvents ButtonMotorCommit As System.Windows.Forms.Button
    Friend WithEvents BtnAdjudicationCustom As System.Windows.Forms.RadioButton
    Friend WithEvents BtnAdjudication100 As System.Windows.Forms.RadioButton
    Friend WithEvents BtnAdjudication80 As System.Windows.Forms.RadioButton
    Friend WithEvents BtnAdjudication60 As System.Windows.Forms.RadioButton
    Friend WithEvents BtnAdjudicationAll As System.Windows.Forms.RadioButton
    Friend WithEvents LabelWithPowerCable As System.Windows.Forms.Label
    Friend WithEvents ComboBoxWithPowerCable As System.Windows.Forms.ComboBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

    'Option更新時のSQL判定用配列
    Private TMotorSearchArray() As TMotorSearchRecord
    ''' <summary>
    ''' Query is the only field here declared Public, so code outside the assembly can also read or
    ''' replace it.
    ''' </summary>
    Public Query As TADOQuery
    ''' <summary>
    ''' It is created along with the instance, so it is never Nothing at first; an ArrayList holds
    ''' untyped items, so readers must cast what they take out.
    ''' </summary>
    Private FMotorFunctionList As New ArrayList

    Private FMotor As TMotor
    Private FMotorGrid As TMotorGrid
    Private FFrameInputPattern As FrameInputPattern
    Private FFramePowerParts As FramePowerParts
    Private FFrameSelectOptionSeries As FrameSelectOptionSeries
    Private FMotorList As TMotorList
    Private FLoadingStatus As Boolean

    '垂直軸でのブレーキ設定場合表示する追加部品のMotor_IDを格納
    Private FVerticalityBrakeID As Integer
    ''' <summary>
    ''' Both brake ID fields are Integers, so they start at 0 until assigned.
    ''' </summary>
    Private FNotVerticalityBrakeID As Integer

    Private FUpdateSearchComboBox As Boolean
    Private FDisplayCondition As TDisplayCondition
    Private FCustomDisplayCondition As TDisplayCondition
    ''' <summary>
    ''' The bound 3 declares four elements, indices 0 through 3.
    ''' </summary>
    Private FDefaultDisplayCondition(3) As TDisplayCondition
    ''' <summary>
    ''' The bound 9 declares ten elements, indices 0 through 9, whereas TMotorSearchArray above has
    ''' no size and stays Nothing until it is assigned or ReDim'd.
    ''' </summary>
    Private FMotorSearchArray(9) As TMotorSearchRecord
    Private FMotorSearchHash As TMotorSearchHash

    '現在選択されている、エンコーダー分解能、電源電圧、減速比の文字列
    Private FEncoderResolution As String
    Private FSupplyVoltage As String
    Private FGearRateValue As String

    Private FCurrentFunctionID As Integer
    Private FCurrentSeriesID As Integer

    ''' <summary>
    ''' None of these master lists is created here, so each is Nothing until assigned, and calling a
    ''' member on one before that throws NullReferenceException.
    ''' </summary>
    Private FPositionRangeMaster As List(Of String)
    Private FSupplyVoltageMaster As List(Of String)
    Private FEncoderResolutionMaster As List(Of String)
    Private FGearRateMaster As List(Of String)
    Private FWithCableMaster As List(Of String)

    ''' <summary>
    ''' A Const is fixed at compile time and shared by every instance, so it cannot be changed at
    ''' run time.
    ''' </summary>
    Const BRUSHLESS As Integer = 2

    Private FLabelStoppingAccuracyMeasureStraight As String
    Private FLabelStoppingAccuracyMeasureRolling As String

    Private FLabelParts As String

    'モーターのパラメーター値から現在のパラメータリストへのキー値
    Private ParametersList As New Dictionary(Of String, String)
    ''' <summary>
    ''' This holds Nothing until it is created.
    ''' </summary>
    Private ParametersListTest As Dictionary(Of String, String)

    'マウスの位置を取得
    Private lastMouseLocation As Point

End Class
