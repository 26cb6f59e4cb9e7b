''' <summary>
''' Declares three delegate types that each take a TMotor, one of them returning a Boolean, and four
''' plain data structures whose fields start as zero, False or Nothing until set; only
''' TBatteryFolderRecord is Public, and the other structures default to Friend access.
''' </summary>
Public Delegate Sub TCallbackFunction(ByVal Motor As TMotor)
Public Delegate Function TAdjudicateMotorFunction(ByVal Motor As TMotor) As Boolean
Public Delegate Sub TCalcStoppingAccuracyFunction(ByVal Motor As TMotor)

Structure TMotorSearchHash
    Dim Phase As Integer
    Dim Supply As Integer
    Dim Brake As Integer
    Dim Encoder As Integer
    Dim Gear As Integer
    Dim OilSeal As Integer
    Dim MotorShaft As Integer
    Dim GearType As Integer
    Dim GearRate As Integer
    Dim GearShaft As Integer
    Dim WithPowerCable As Integer
End Structure

Public Structure TBatteryFolderRecord
    Dim ID As Integer
    Dim Name As String
    Dim Alert As String
    Dim AlertColor As System.Drawing.Color
    Dim DefaultCheck As Boolean
    Dim Disable As Boolean
End Structure

''' <summary>
''' Copying this structure copies its fields, but ListName, LabelName and ComboName still refer to
''' the same list and controls, and SqlSearchSqlWhere stays Nothing until an array is assigned.
''' </summary>
Structure TMotorSearchRecord
    Dim ListName As ArrayList
    Dim LabelName As Label
    Dim LabelMsgControl As String
    Dim ComboName As ComboBox

    Dim CurrentSelectID As Integer
    Dim XMLName As String
    Dim MotorSqlSelect As String
    Dim SqlSelect As String
    Dim SqlFromJoin As String
    Dim SqlWhere1 As String
    Dim SqlWhere2 As String
    Dim SqlOrderBy As String
    Dim SqlSearchSqlWhere() As Integer

End Structure

Structure TBackUpGroupBoxValue
    Dim Title As String
    Dim PartsName As String
    Dim Price As Integer
    Dim Disable As Boolean
    Dim DefaultCheck As Integer
    Dim PrintMessage As String
End Structure
