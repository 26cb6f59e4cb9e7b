' Declares the designer-generated part of a Windows Forms user control: its disposal logic,
' WithEvents fields for the gear head price controls, two setter cable tab pages and an RJ45
' group, plus private constants and state fields for the control. Option Compare Text makes string
' =, <> and Like comparisons case-insensitive under the current culture. Option Strict Off allows
' implicit narrowing conversions and late binding, so members of the Object-typed group box lists
' below can be reached without casts.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.Diagnostics
Imports System.Runtime.InteropServices
Imports Elvira.FrameSelectOptionImage


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrameSelectOptionDetail
    Inherits System.Windows.Forms.UserControl

    'UserControl はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally guarantees the base class releases its window handle even if disposing the
        ' component container throws.
        Try
            ' Components are released only on an explicit Dispose (disposing True), not during
            ' finalization, and the container may be Nothing when no designer component was ever
            ' added.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each WithEvents field lets Handles clauses bind to the control, and assigning a new control
    ''' to the field moves those handlers to it.
    ''' </summary>
    Friend WithEvents LabelGearHeadPrice As System.Windows.Forms.Label
    ''' <summary>
    ''' This field is declared as a TextBox despite its Panel prefix, so TextBox members apply to
    ''' it.
    ''' </summary>
    Friend WithEvents PanelGearHeadPrice As System.Windows.Forms.TextBox
    Friend WithEvents LabelGearHead As System.Windows.Forms.Label
    Friend WithEvents PanelGearHead As System.Windows.Forms.TextBox
    Friend WithEvents TabPageSetter As System.Windows.Forms.TabPage
    Friend WithEvents ComboBoxSetterCableConector As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxSetterCableLength As System.Windows.Forms.ComboBox
    Friend WithEvents LabelSetterCableConector As System.Windows.Forms.Label
    Friend WithEvents LabelSetterCableLength As System.Windows.Forms.Label
    Friend WithEvents PanelSetterCable As System.Windows.Forms.Panel
    Friend WithEvents TabPageSetterB As System.Windows.Forms.TabPage
    Friend WithEvents ComboBoxSetterBCableConector As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxSetterBCableLength As System.Windows.Forms.ComboBox
    Friend WithEvents LabelSetterBCableConector As System.Windows.Forms.Label
    Friend WithEvents LabelSetterBCableLength As System.Windows.Forms.Label
    Friend WithEvents PanelSetterBCable As System.Windows.Forms.Panel
    Friend WithEvents GroupBoxRJ45 As System.Windows.Forms.GroupBox
    Friend WithEvents PanelRJ45 As System.Windows.Forms.Panel
    Friend WithEvents ComboBoxRJ45 As System.Windows.Forms.ComboBox
    Friend WithEvents LabelEncoderCableAbs As System.Windows.Forms.Label
    Friend WithEvents LabelEncoderCableInc As System.Windows.Forms.Label

#Region "定数定義"
    Const GROUPBOX_DEFALUT_LEFT_POSITION As Integer = 3
#End Region

    ''' <summary>
    ''' There is no As clause, so the type is inferred from the literal and the constant is an
    ''' Integer.
    ''' </summary>
    Const BRUSHLESS = 2

    Const MAX_PANEL_LIST As Integer = 6

#Region " 定数 "
    ''' <summary>
    ''' These two public constants give the integer values 0 and 1 for Boolean flags passed to or
    ''' from Win32 calls.
    ''' </summary>
    Public Const Win32False As Integer = 0 'FALSE =0;
    Public Const Win32True As Integer = 1 ' TRUE = 1;
#End Region

#Region "Public変数定義"

    ''' <summary>
    ''' Class-level Dim declares a Private field, and these reference fields are Nothing until
    ''' assigned.
    ''' </summary>
    Dim FQuery As TADOQuery
    Dim FMotor As TMotor

    Private FConnectImageForm As TForrenbeBexOptionImage 'モータ接続図(FrameSelectOptionImage フォーム)


    Dim FConnectImageCloseButton As String    'モータ接続図の閉じるボタンのキャプション
    Dim FClearMessage As String               'OPではここにEXC2本体の保守品情報を取得してセットする
    Dim FPriceVisible As Boolean              '見積書で使用するデータの場合=True
    Dim FMemoEdit As Boolean                  'メモ編集可否
    Dim FCommentBuff As String                'コメント保存バッファ（テキストデータで保持）

    Dim FPriceNumberMax As Integer            '数量の最大数
    Dim FMoneySymbol As String                '通過 OPの場合は = '\'

    Dim FPrintTitle As String                 'オプションの場合 = 'Drive System Option'
    Dim FAllPrice As Integer                  '合計金額
    Dim FMotorQty As Integer                  '搭載台数
    Dim FAmpQty As Integer                    '必要数

    Dim FBatteryFolder As TBatteryFolderRecord 'バッテリー保持情報

    Dim FCurrentAlertComboBoxName As String '現在表示中のアラートのコンボボックスの名前

#End Region

#Region "Grobal変数"
    Private FBackInterfaceQty As Integer
    Private FBackBatteryGroupBoxValue As TBackUpGroupBoxValue
    Private FBackBatteryQty As Integer
    Private FBackCablePartsName As String
    Private FBackCablePrintMessage As String
    Private FBackOuttabInterfaceQty As Integer
    Private FBackPowerBoxQty As Integer
#End Region

#Region "PrivateForm変数"
    Private FSetMotorFlag As Boolean
    Private FSaveCursor As Cursor

    ''' <summary>
    ''' Each list is Nothing until created, so calling Add or iterating before creation raises
    ''' NullReferenceException. Elements are typed Object, so their members are resolved at run
    ''' time.
    ''' </summary>
    Private FCableGroupBoxList As List(Of Object)
    Private FInterfaceGroupBoxList As List(Of Object)
    Private FBatteryGroupBoxList As List(Of Object)
    Private FManualGroupBoxList As List(Of Object)
    Private FSoftwareGroupBoxList As List(Of Object)
    Private FPowerBoxGroupBoxList As List(Of Object)
    Private FRS232CGroupBoxList As List(Of Object)
    Private FRS485GroupBoxList As List(Of Object)
    Private FEtcGroupBoxList As List(Of Object)
    Private FRJ45GroupBoxList As List(Of Object)
    Private FToolTipMotorType As ToolTip

    Private FSetterCableGroupBoxList As List(Of Object)
    Private FSetterBCableGroupBoxList As List(Of Object)
#End Region

#Region "TabPage分割関連"
    ''' <summary>
    ''' The tab page manager field starts as Nothing and must be assigned before any member is
    ''' called on it.
    ''' </summary>
    Dim _tabPageManager As TabPageManager
#End Region


End Class
