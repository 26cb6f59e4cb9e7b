' Declares the designer-managed fields and disposal of a user control that holds power-cable,
' gear-head price and model controls, a database connection and query objects, and the motor
' selection state. String comparisons in this file ignore case, and late binding is allowed.
' Disposal first releases the designer's component container, then always passes on to the base
' control's disposal.
Option Compare Text
Option Strict Off
Imports Microsoft.VisualBasic

Imports System.Data.OleDb

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrameSelectOptionSeries
    Inherits System.Windows.Forms.UserControl

    'UserControl 覆寫 Dispose 以清除元件清單。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' The container may be Nothing, and it is released only on an explicit Dispose
            ' (disposing True), never during finalization.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Placed in Finally so the base control is still disposed even if releasing the
            ' container throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    '為 Windows Form 設計工具的必要項
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ComboBoxWithPowerCable As System.Windows.Forms.ComboBox
    Friend WithEvents LabelDIGearHeadPrice As System.Windows.Forms.Label
    Friend WithEvents EditDIGearHeadPrice As System.Windows.Forms.TextBox
    Friend WithEvents EditDIGearHeadModel As System.Windows.Forms.TextBox
    Friend WithEvents LabelDIGearHeadNumber As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

    Private PriceVisible As Boolean

#Region "Variable Define"

    Private cn As OleDb.OleDbConnection

    Dim Query As TADOQuery
    Dim FQuery As TADOQuery

    Private FCurrentSelectMotor As TMotor
    Private FCurrentDirectMotor As TMotor

    Private FMotorSelectList As TMotorList
    Private FMotorDirectList As TMotorList

    Private FCurrentFunctionID As Integer
    Private FCurrentSeriesID As Integer

    Private FMotorSearchHash As TMotorSearchHash

    Private FClearMessage As String
    Private FDIMissingMotor As String
    Private FDIMissingAmp As String
    Private FDIMissingGearHead As String

    Private FLoadingStatus As Boolean

    Private FMoneySymbol As String

    Private Const BRUSHLESS As Integer = 2

    Private _FLoadingStatus As Boolean

#End Region


    Private FirstLoadFlag As Boolean

    Private FWithCableMaster As System.Collections.Generic.List(Of String)

End Class
