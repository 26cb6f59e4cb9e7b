' Holds one motor candidate for a motor selection calculation. It keeps the catalogue values
' loaded from a query row, the results that callers write during judgement, and the text used to
' show and print those results. GetMotorList turns each row of an already opened TADOQuery into a
' new TMotor. It fills only the fields whose columns are present, derives warning limits by
' multiplying a base value by a factor, and fills the Brushless dictionary when brushless price
' columns appear. Stored judgement codes become text through GetAdjudicationStr, which looks them
' up in the table that Initialize loads on the main form's shared motor, so Initialize must run on
' that instance before any *Str method returns text. Assign copies one motor into another, and
' GetPrintString joins the calculation lists and the torque list status into a report, while
' Option Compare Text makes string comparisons with operators in this file ignore case.
Option Compare Text

Imports System.Data.OleDb

''' <summary>
''' Most fields are private and are set in two ways: GetMotorList writes them directly, which it may
''' do because it is a Shared member of the same class, and Assign copies them from another motor.
''' Read-only properties expose catalogue values, while the writable properties carry values that
''' callers compute and store.
''' </summary>
Public Class TMotor

    ''' <summary>
    ''' Maps a judgement code, written as the text of its integer (for example "3"), to its display
    ''' string. GetAdjudicationStr reads this field from the main form's motor rather than from the
    ''' motor it is called on, so only that instance needs entries.
    ''' </summary>
    Private FAdjudicationStr As New Dictionary(Of String, String)

    ''' <summary>
    ''' Loads the judgement texts from s_message into FAdjudicationStr, taking the rows whose
    ''' msg_class is adjudication and whose msg_control is MotorResult. It writes into the existing
    ''' dictionary rather than replacing it, so calling it again refreshes the keys that reappear
    ''' and keeps any others.
    ''' </summary>
    Public Sub Initialize(ByVal Query As TADOQuery)
        Dim MsgValue As String
        Dim MsgSymbol As String

        ' Query is passed in and may still hold another statement and its results, so it is
        ' cleared before the new SQL is set; the same pair of calls also closes the method.
        Query.DatasetClear()
        Query.SQLClear()
        ' OleDb binds the ? markers by position, not by the parameter names, so the two parameters
        ' added below must stay in this order: class first, then control.
        Query.SQL = _
            "select msg_value, msg_symbol from s_message where msg_class=? and msg_control=?"
        Query.SetAdapter()
        Query.SetParam.SelectCommand.Parameters.Add(New OleDbParameter( _
            "@msg_class", OleDbType.VarChar)).Value = _
            "adjudication"
        Query.SetParam.SelectCommand.Parameters.Add(New OleDbParameter( _
            "@msg_control", OleDbType.VarChar)).Value = _
            "MotorResult"
        ' The loop below reads the returned rows from Query.DataTable after this call.
        Query.Open()

        ' For example, a row whose msg_symbol is "3" makes GetAdjudicationStr(3) return that row's
        ' msg_value once FAdjudication is True.
        For Each row As DataRow In Query.DataTable.Rows
            With row
                ' CStr of a DBNull value throws InvalidCastException, so a null msg_symbol or
                ' msg_value stops the load partway and keeps only the entries already written.
                MsgSymbol = CStr(.Item("msg_symbol"))
                MsgValue = CStr(.Item("msg_value"))
                ' Assigning through Item adds a new key or overwrites an existing one, so
                ' duplicate symbols do not throw and the last row read wins.
                FAdjudicationStr.Item(MsgSymbol) = MsgValue
            End With
        Next

        ' Resets the query after its rows have been copied into the dictionary, so the caller gets
        ' it back without this statement or its data.
        Query.DatasetClear()
        Query.SQLClear()
    End Sub

    ''' <summary>
    ''' FWithPowerCable belongs to each TMotor instance, so every motor keeps the cable state that
    ''' GetMotorList decided for its own row. Assign copies the reference from the source motor.
    ''' </summary>
    Private FWithPowerCable As TWithPowerCable
    ''' <summary>
    ''' ケーブル付モータのパワーケーブル情報
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property WithPowerCable() As TWithPowerCable
        Get
            Return FWithPowerCable
        End Get
        Set(ByVal value As TWithPowerCable)
            FWithPowerCable = value
        End Set
    End Property

    ''' <summary>
    ''' Filled from mmf_value and tms_name in GetMotorList and copied by Assign; outside this class
    ''' they can only be read, through FunctionValue and SeriesValue.
    ''' </summary>
    Private FFunction As String
    Private FSeries As String
    ' =============================================================================
    '   機能   : 機能な値を返す
    '   EDIT   : 
    ' =============================================================================
    Public ReadOnly Property FunctionValue() As String
        Get
            Return FFunction
        End Get
    End Property
    ' =============================================================================
    '   機能   : シリーズ名を返す
    '   EDIT   : 
    ' =============================================================================
    Public ReadOnly Property SeriesValue() As String
        Get
            Return FSeries
        End Get
    End Property

    ''' <summary>
    ''' Set from mxc_cd with CInt, and 0 when the query has no such column; a null value in a
    ''' present column makes CInt throw.
    ''' </summary>
    Private FMxcID As Integer
    ''' <summary>
    ''' モータと出力の固有ID
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property MxcID() As Integer
        Get
            Return FMxcID
        End Get
    End Property

    ''' <summary>
    ''' Set from mmp_cd in the same way as FMxcID: 0 when the column is absent.
    ''' </summary>
    Private FMmpID As Integer
    ''' <summary>
    ''' モータとエンコーダの固有ID
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property MmpID() As Integer
        Get
            Return FMmpID
        End Get
    End Property

    ''' <summary>
    ''' Taken from msv_cd, so it names the row that the motor came from; Assign copies it with the
    ''' rest of the catalogue data.
    ''' </summary>
    Private FID As Integer
    ''' <summary>
    ''' 選択要素が確定されたときに固有IDが発生
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ID() As Integer
        Get
            Return FID
        End Get
    End Property

    Private FModel As String
    ''' <summary>
    ''' モデル
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Model() As String
        Get
            Return FModel
        End Get
    End Property

    ''' <summary>
    ''' Loaded from msv_amplifier but also writable through Amplifier, so callers may replace it
    ''' after loading; Assign copies whichever value the source holds at that moment.
    ''' </summary>
    Private FAmplifier As String
    ''' <summary>
    ''' アンプ
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Amplifier() As String
        Get
            Return FAmplifier
        End Get
        Set(ByVal value As String)
            FAmplifier = value
        End Set
    End Property

    ''' <summary>
    ''' Set only when mbl_msmg_model is present and not null, so it stays Nothing for rows without
    ''' that value.
    ''' </summary>
    Private FGearHead As String
    ''' <summary>
    ''' 角型GHモデル
    ''' (MBL_MSMG_MODEL)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property GearHead() As String
        Get
            Return FGearHead
        End Get
    End Property

    ''' <summary>
    ''' Both shaft IDs are read only when their column exists and is not null; otherwise they keep
    ''' the Integer default of 0.
    ''' </summary>
    Private FMotorShaftID As Integer
    ''' <summary>
    ''' モータシャフト固有ID
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property MotorShaftID() As String
        Get
            Return FMotorShaftID
        End Get
    End Property

    Private FGearShaftID As Integer
    ''' <summary>
    ''' ギヤシャフト固有ID
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property GearShaftID() As String
        Get
            Return FGearShaftID
        End Get
    End Property

    Private FOutput As String
    ''' <summary>
    ''' 出力
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Output() As String
        Get
            Return FOutput
        End Get
    End Property

    Private FPhase As String
    ''' <summary>
    ''' 相数
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Phase() As String
        Get
            Return FPhase
        End Get
    End Property

    Private FSupply As String
    ''' <summary>
    ''' 電源
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Supply() As String
        Get
            Return FSupply
        End Get
    End Property

    Private FEncoder As String
    ''' <summary>
    ''' エンコーダ仕様
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Encoder() As String
        Get
            Return FEncoder
        End Get
    End Property

    Private FGear As String
    ''' <summary>
    ''' ギヤ
    '''   OUTPUTにギヤがついた/ついてない表記
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Gear() As String
        Get
            Return FGear
        End Get
    End Property

    ''' <summary>
    ''' Set as text from msmg_value. FGear from msmg_name and FGearID from msv_msmg_cd are loaded
    ''' separately, each from its own column.
    ''' </summary>
    Private FGearValue As String
    ''' <summary>
    ''' ギヤ比/出力
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property GearValue() As String
        Get
            Return FGearValue
        End Get
    End Property

    Private FGearID As Integer
    ''' <summary>
    ''' ギヤ/出力のID
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property GearID() As Integer
        Get
            Return FGearID
        End Get
    End Property

    ''' <summary>
    ''' FBrake comes from msb_name and FBrakeValue from msb_value; these are two separate columns,
    ''' and neither value is derived from the other.
    ''' </summary>
    Private FBrake As String
    ''' <summary>
    ''' ブレーキ仕様
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Brake() As String
        Get
            Return FBrake
        End Get
    End Property

    Private FBrakeValue As String
    ''' <summary>
    ''' ブレーキ仕様(括弧なし全角)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property BrakeValue() As String
        Get
            Return FBrakeValue
        End Get
    End Property

    Private FBacklash As String
    ''' <summary>
    ''' バックラッシュ
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Backlash() As String
        Get
            Return FBacklash
        End Get
    End Property

    ''' <summary>
    ''' Set to "-" when the query has no msos_name column, unlike most string fields here, which
    ''' stay Nothing when their column is absent.
    ''' </summary>
    Private FOilSeal As String
    ''' <summary>
    ''' オイルシール
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property OilSeal() As String
        Get
            Return FOilSeal
        End Get
    End Property

    ''' <summary>
    ''' GetMotorList does not fill this field; it changes only through the MotorShaft setter or
    ''' Assign.
    ''' </summary>
    Private FMotorShaft As String
    ''' <summary>
    ''' モータシャフト
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property MotorShaft() As String
        Get
            Return FMotorShaft
        End Get
        Set(ByVal value As String)
            FMotorShaft = value
        End Set
    End Property

    ''' <summary>
    ''' Set from tms_interface in GetMotorList and exposed as InterfaceValue.
    ''' </summary>
    Private FInterface As String
    ''' <summary>
    ''' インターフェース
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property InterfaceValue() As String
        Get
            Return FInterface
        End Get
    End Property

    ''' <summary>
    ''' Not loaded from the query either: callers set it through GearType, and Assign copies it.
    ''' </summary>
    Private FGearType As String
    ''' <summary>
    ''' ギヤタイプ (トルク選定画面のタブ表示)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property GearType() As String
        Get
            Return FGearType
        End Get
        Set(value As String)
            FGearType = value
        End Set
    End Property

    ''' <summary>
    ''' Display text for the reduction ratio. It is msgr_name when that column exists; otherwise it
    ''' is the raw mbl_msgr_cd text, when that value is present and non-empty.
    ''' </summary>
    Private FReducingRatio As String
    ''' <summary>
    ''' 減速比表示
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ReducingRatio() As String
        Get
            Return FReducingRatio
        End Get
    End Property

    Private FConnectImage As String
    ''' <summary>
    ''' 全角括弧のモータ仕様
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ConnectImage() As String
        Get
            Return FConnectImage
        End Get
    End Property

    Private FRotorInertia As Double
    ''' <summary>
    ''' ロータイナーシャ(kgm2)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property RotorInertia() As Double
        Get
            Return FRotorInertia
        End Get
    End Property

    Private FAllowableMomentInertia As Double
    ''' <summary>
    ''' 慣性モーメント(kgm2)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property AllowableMomentInertia() As Double
        Get
            Return FAllowableMomentInertia
        End Get
    End Property

    ''' <summary>
    ''' Read only when msv_m_warninginertia is present and not null; otherwise it is 0.
    ''' </summary>
    Private FWarningInertia As Double
    ''' <summary>
    ''' 慣性比警告値
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property WarningInertia() As Double
        Get
            Return FWarningInertia
        End Get
    End Property

    ''' <summary>
    ''' Also the base for FWarningTorqueDefMax, FWarningTorqueHighMax and FWarningTorqueLowMax,
    ''' which GetMotorList computes once from the row's own values; setting MaxTorque later does not
    ''' recompute them.
    ''' </summary>
    Private FMaxTorque As Double
    ''' <summary>
    ''' 最大トルク[Nm]
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property MaxTorque() As Double
        Get
            Return FMaxTorque
        End Get
        Set(ByVal value As Double)
            FMaxTorque = value
        End Set
    End Property

    ''' <summary>
    ''' Base for the three *Effective warning values and for the starting FRunningTorque and
    ''' FEpigeneTorque. As with MaxTorque, writing it later leaves those derived values as they
    ''' were.
    ''' </summary>
    Private FRatedTorque As Double
    ''' <summary>
    ''' 定格トルク[Nm]
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property RatedTorque() As Double
        Get
            Return FRatedTorque
        End Get
        Set(ByVal value As Double)
            FRatedTorque = value
        End Set
    End Property

    ''' <summary>
    ''' Read only when msv_s_stall_torque is present and not null, so a null value leaves 0.
    ''' </summary>
    Private FStallTorque As Double
    ''' <summary>
    ''' 瞬時停止トルク[Nm]
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property StallTorque() As Double
        Get
            Return FStallTorque
        End Get
        Set(ByVal value As Double)
            FStallTorque = value
        End Set
    End Property

    Private FPermissibleShaftTorque As Double
    ''' <summary>
    ''' 軸許容トルク(Nm)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property PermissibleShaftTorque() As Double
        Get
            Return FPermissibleShaftTorque
        End Get
        Set(value As Double)
            FPermissibleShaftTorque = value
        End Set
    End Property

    ''' <summary>
    ''' Both speed limits copy their columns with CDbl; a null value in a present column makes CDbl
    ''' throw InvalidCastException.
    ''' </summary>
    Private FMaxSpeed As Double
    ''' <summary>
    ''' 最高速度[rpm]
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property MaxSpeed() As Double
        Get
            Return FMaxSpeed
        End Get
    End Property

    Private FMinSpeed As Double
    ''' <summary>
    ''' 最低速度[rpm]
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property MinSpeed() As Double
        Get
            Return FMinSpeed
        End Get
    End Property

    Private FTripSupply As Double
    ''' <summary>
    ''' トリップ電圧[V]
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property TripSupply() As Double
        Get
            Return FTripSupply
        End Get
    End Property

    Private FRatedSupply As Double
    ''' <summary>
    ''' 定格電圧
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property RatedSupply() As Double
        Get
            Return FRatedSupply
        End Get
    End Property

    Private FCapacitor As Double
    ''' <summary>
    ''' コンデンサ容量[μF]
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Capacitor() As Double
        Get
            Return FCapacitor
        End Get
    End Property

    Private FPhaseResistance As Double
    ''' <summary>
    ''' 相巻線抵抗値
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property PhaseResistance() As Double
        Get
            Return FPhaseResistance
        End Get
    End Property

    Private FRatedCurrent As Double
    ''' <summary>
    ''' 定格電流
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property RatedCurrent() As Double
        Get
            Return FRatedCurrent
        End Get
    End Property

    ''' <summary>
    ''' Average and momentary discharge values come straight from their columns, and the same
    ''' columns also feed the warning products below.
    ''' </summary>
    Private FAllowableDischarge As Double
    ''' <summary>
    ''' 平均回生エネルギ[J]
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property AllowableDischarge() As Double
        Get
            Return FAllowableDischarge
        End Get
    End Property

    Private FMomentaryDischarge As Double
    ''' <summary>
    ''' 瞬時回生エネルギ[J]
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property MomentaryDischarge() As Double
        Get
            Return FMomentaryDischarge
        End Get
    End Property

    ''' <summary>
    ''' Product of msv_m_allowabledischarge and msv_m_warningallowabledischarge, both parsed from
    ''' their text; for example, 20 and 0.8 give 16. It stays 0 unless both columns are present.
    ''' </summary>
    Private FWarningAllowableDischarge As Double
    ''' <summary>
    ''' 平均回生エネルギー警告値
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property WarningAllowableDischarge() As Double
        Get
            Return FWarningAllowableDischarge
        End Get
    End Property

    ''' <summary>
    ''' Same rule applied to the momentary columns: for example, 50 times 0.9 gives 45.
    ''' </summary>
    Private FWarningMomentaryDischarge As Double
    ''' <summary>
    ''' 瞬時回生エネルギー警告値
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property WarningMomentaryDischarge() As Double
        Get
            Return FWarningMomentaryDischarge
        End Get
    End Property

    ''' <summary>
    ''' Maximum torque times the def factor; for example, 1.2 Nm with a factor of 0.8 gives 0.96.
    ''' The High and Low variants below multiply the same maximum torque by their own factor
    ''' columns.
    ''' </summary>
    Private FWarningTorqueDefMax As Double
    ''' <summary>
    ''' 瞬時最大トルク下限最大値
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property WarningTorqueDefMax() As Double
        Get
            Return FWarningTorqueDefMax
        End Get
    End Property

    Private FWarningTorqueHighMax As Double
    ''' <summary>
    ''' 瞬時最大トルク上限最大値
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property WarningTorqueHighMax() As Double
        Get
            Return FWarningTorqueHighMax
        End Get
    End Property

    Private FWarningTorqueLowMax As Double
    ''' <summary>
    ''' 瞬時最大トルク入力下限値
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property WarningTorqueLowMax() As Double
        Get
            Return FWarningTorqueLowMax
        End Get
    End Property

    ''' <summary>
    ''' Rated torque times the def factor, the effective-torque counterpart of FWarningTorqueDefMax;
    ''' for example, 0.5 Nm times 0.8 gives 0.4.
    ''' </summary>
    Private FWarningTorqueDefEffective As Double
    ''' <summary>
    ''' 瞬時最大トルク下限実行値
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property WarningTorqueDefEffective() As Double
        Get
            Return FWarningTorqueDefEffective
        End Get
    End Property

    Private FWarningTorqueHighEffective As Double
    ''' <summary>
    ''' 瞬時最大トルク上限実行値
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property WarningTorqueHighEffective() As Double
        Get
            Return FWarningTorqueHighEffective
        End Get
    End Property

    Private FWarningTorqueLowEffective As Double
    ''' <summary>
    ''' 瞬時最大トルク入力下限値
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property WarningTorqueLowEffective() As Double
        Get
            Return FWarningTorqueLowEffective
        End Get
    End Property

    Private FRatedSpeed As Double
    ''' <summary>
    ''' 定格速度[rpm]
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property RatedSpeed() As Double
        Get
            Return FRatedSpeed
        End Get
    End Property

    ''' <summary>
    ''' Gear inertia, gear torque and gear efficiency each copy one column with CDbl and stay 0 when
    ''' that column is absent.
    ''' </summary>
    Private FGearInertia As Double
    ''' <summary>
    ''' ギヤイナーシャ(kgm2)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property GearInertia() As Double
        Get
            Return FGearInertia
        End Get
    End Property

    Private FGearTorque As Double
    ''' <summary>
    ''' ギヤ定格トルク
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property GearTorque() As Double
        Get
            Return FGearTorque
        End Get
    End Property

    Private FGearEta As Double
    ''' <summary>
    ''' ギヤ効率
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property GearEta() As Double
        Get
            Return FGearEta
        End Get
    End Property

    ''' <summary>
    ''' Loaded from msv_m_externalresistor and writable afterwards; the capacity field below follows
    ''' the same pattern with its own column.
    ''' </summary>
    Private FExternalResistor As Double
    ''' <summary>
    ''' 外部回生抵抗器
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ExternalResistor() As Double
        Get
            Return FExternalResistor
        End Get
        Set(ByVal value As Double)
            FExternalResistor = value
        End Set
    End Property

    Private FExternalResistorCapacity As Double
    ''' <summary>
    ''' 外部回生抵抗器許容消費電力
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ExternalResistorCapacity() As Double
        Get
            Return FExternalResistorCapacity
        End Get
        Set(ByVal value As Double)
            FExternalResistorCapacity = value
        End Set
    End Property


    ''' <summary>
    ''' Starts as rated torque times msv_m_warningtorquedef in GetMotorList. The JL property reads
    ''' and writes this same field, so setting JL also changes RunningTorque.
    ''' </summary>
    Private FRunningTorque As Double
    ''' <summary>
    ''' 負荷軸総合WK2
    ''' ランニングトルク？
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property RunningTorque() As Double
        Get
            Return FRunningTorque
        End Get
        Set(ByVal value As Double)
            FRunningTorque = value
        End Set
    End Property

    ''' <summary>
    ''' Starts with the same product as FRunningTorque, computed separately from the row, so the two
    ''' begin equal but are written independently afterwards.
    ''' </summary>
    Private FEpigeneTorque As Double
    ''' <summary>
    ''' 筐体温度上昇トルク
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property EpigeneTorque() As Double
        Get
            Return FEpigeneTorque
        End Get
        Set(ByVal value As Double)
            FEpigeneTorque = value
        End Set
    End Property

    ''' <summary>
    ''' Gate for every judgement text: while it is False, GetAdjudicationStr returns an empty string
    ''' whatever code is stored, and the lookup table is not touched.
    ''' </summary>
    Private FAdjudication As Boolean
    ''' <summary>
    ''' アンプが選択された後、判定処理を行う
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Adjudication() As Boolean
        Get
            Return FAdjudication
        End Get
        Set(ByVal value As Boolean)
            FAdjudication = value
        End Set
    End Property

    ''' <summary>
    ''' The calculation results from here down to FMaxTorqueAdjudication are not loaded by
    ''' GetMotorList; callers write them through the setters, and Assign copies them.
    ''' </summary>
    Private FNecessityMaxTorque As Double
    ''' <summary>
    ''' 必要最大トルク
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property NecessityMaxTorque() As Double
        Get
            Return FNecessityMaxTorque
        End Get
        Set(ByVal value As Double)
            FNecessityMaxTorque = value
        End Set
    End Property

    Private FEffectiveTorque As Double
    ''' <summary>
    ''' 実効トルク
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property EffectiveTorque() As Double
        Get
            Return FEffectiveTorque
        End Get
        Set(ByVal value As Double)
            FEffectiveTorque = value
        End Set
    End Property

    Private FRatedEffectiveTorque As Double
    ''' <summary>
    ''' 定格実効トルク
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property RatedEffectiveTorque() As Double
        Get
            Return FRatedEffectiveTorque
        End Get
        Set(ByVal value As Double)
            FRatedEffectiveTorque = value
        End Set
    End Property

    Private FEffectiveTorquePercent As Double
    ''' <summary>
    ''' 定格トルク%
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property EffectiveTorquePercent() As Double
        Get
            Return FEffectiveTorquePercent
        End Get
        Set(ByVal value As Double)
            FEffectiveTorquePercent = value
        End Set
    End Property

    Private FMaxTorquePercent As Double
    ''' <summary>
    ''' 最大トルク%
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property MaxTorquePercent() As Double
        Get
            Return FMaxTorquePercent
        End Get
        Set(ByVal value As Double)
            FMaxTorquePercent = value
        End Set
    End Property

    Private FAllowableDischargeMax As Double
    ''' <summary>
    ''' 平均回生エネルギー最大値
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property AllowableDischargeMax() As Double
        Get
            Return FAllowableDischargeMax
        End Get
        Set(ByVal value As Double)
            FAllowableDischargeMax = value
        End Set
    End Property

    Private FMomentaryDischargeMax As Double
    ''' <summary>
    ''' 瞬時回生エネルギー最大値
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property MomentaryDischargeMax() As Double
        Get
            Return FMomentaryDischargeMax
        End Get
        Set(ByVal value As Double)
            FMomentaryDischargeMax = value
        End Set
    End Property

    ''' <summary>
    ''' Overall judgement code. AdjudicationResultStr turns it into text, and for brushless motors
    ''' whose AllowableDischargeMax is 8 or more it shows code 5 as code 3.
    ''' </summary>
    Private FAdjudicationResult As Integer
    ''' <summary>
    ''' 総合判定
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property AdjudicationResult() As Integer
        Get
            Return FAdjudicationResult
        End Get
        Set(ByVal value As Integer)
            FAdjudicationResult = value
        End Set
    End Property

    ''' <summary>
    ''' Each *Adjudication integer becomes a key into the judgement text table through CStr. A code
    ''' with no matching msg_symbol row therefore makes its *Str method throw KeyNotFoundException
    ''' once FAdjudication is True.
    ''' </summary>
    Private FMinSpeedAdjudication As Integer
    ''' <summary>
    ''' 低速度判定
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property MinSpeedAdjudication() As Integer
        Get
            Return FMinSpeedAdjudication
        End Get
        Set(ByVal value As Integer)
            FMinSpeedAdjudication = value
        End Set
    End Property

    Private FMaxSpeedAdjudication As Integer
    ''' <summary>
    ''' 最高速度判定
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property MaxSpeedAdjudication() As Integer
        Get
            Return FMaxSpeedAdjudication
        End Get
        Set(ByVal value As Integer)
            FMaxSpeedAdjudication = value
        End Set
    End Property

    Private FMaxTorqueAdjudication As Integer
    ''' <summary>
    ''' 最大トルク判定
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property MaxTorqueAdjudication() As Integer
        Get
            Return FMaxTorqueAdjudication
        End Get
        Set(ByVal value As Integer)
            FMaxTorqueAdjudication = value
        End Set
    End Property

    'add 20130805
    Private FMinSpeedMin As Double
    ''' <summary>
    ''' 最低速度比較(最低速度より必要速度が遅ければ反映)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property MinSpeedMin() As Double
        Get
            Return FMinSpeedMin
        End Get
        Set(ByVal value As Double)
            FMinSpeedMin = value
        End Set
    End Property

    ''' <summary>
    ''' Written by callers through MaxSpeedMax; GetMotorList does not fill it.
    ''' </summary>
    Private FMaxSpeedMax As Double 'add 20130805
    ''' <summary>
    ''' 最高速度比較(最高速度より必要速度が速ければ反映)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property MaxSpeedMax() As Double
        Get
            Return FMaxSpeedMax
        End Get
        Set(ByVal value As Double)
            FMaxSpeedMax = value
        End Set
    End Property

    Private FRunningTorqueMax As Double
    ''' <summary>
    ''' 負荷軸総合WK2(wk2・(Nm)・定格トルク・＝負荷軸総合WK2)
    ''' (ランニングトルク)
    ''' ※慣性モーメントのことなのか？
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property RunningTorqueMax() As Double
        Get
            Return FRunningTorqueMax
        End Get
        Set(ByVal value As Double)
            FRunningTorqueMax = value
        End Set
    End Property

    ''' <summary>
    ''' Ratio fields such as this one are stored as given by callers; nothing in this class divides
    ''' or scales them.
    ''' </summary>
    Private FRunningTorqueMaxPercent As Double
    ''' <summary>
    ''' 負荷軸総合WK2/定格トルク(wk2・(Nm)・定格トルク・/定格トルク)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property RunningTorqueMaxPercent() As Double
        Get
            Return FRunningTorqueMaxPercent
        End Get
        Set(ByVal value As Double)
            FRunningTorqueMaxPercent = value
        End Set
    End Property

    Private FRunningTorqueAdjudication As Integer
    ''' <summary>
    ''' 負荷軸総合WK2判定
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property RunningTorqueAdjudication() As Integer
        Get
            Return FRunningTorqueAdjudication
        End Get
        Set(ByVal value As Integer)
            FRunningTorqueAdjudication = value
        End Set
    End Property

    ''' <summary>
    ''' Written by callers; EpigeneTorqueAdjudicationStr turns the matching judgement code into
    ''' text.
    ''' </summary>
    Private FEpigeneTorqueMax As Double
    ''' <summary>
    ''' 筐体温度上昇(t/f)[K]
    ''' (筐体温度上昇トルク)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property EpigeneTorqueMax() As Double
        Get
            Return FEpigeneTorqueMax
        End Get
        Set(ByVal value As Double)
            FEpigeneTorqueMax = value
        End Set
    End Property

    Private FEpigeneTorqueMaxPercent As Double
    ''' <summary>
    ''' (筐体温度上昇/定格トルク)<(定格トルク)/定格トルク
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property EpigeneTorqueMaxPercent() As Double
        Get
            Return FEpigeneTorqueMaxPercent
        End Get
        Set(ByVal value As Double)
            FEpigeneTorqueMaxPercent = value
        End Set
    End Property

    Private FEpigeneTorqueAdjudication As Integer
    ''' <summary>
    ''' 筐体温度判定
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property EpigeneTorqueAdjudication() As Integer
        Get
            Return FEpigeneTorqueAdjudication
        End Get
        Set(ByVal value As Integer)
            FEpigeneTorqueAdjudication = value
        End Set
    End Property

    Private FAllowableDischargeAdjudication As Integer
    ''' <summary>
    ''' 平均回生エネルギ判定
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property AllowableDischargeAdjudication() As Integer
        Get
            Return FAllowableDischargeAdjudication
        End Get
        Set(ByVal value As Integer)
            FAllowableDischargeAdjudication = value
        End Set
    End Property

    ''' <summary>
    ''' Written by callers; WarningMomentaryDischargeAdjudicationStr turns it into text.
    ''' </summary>
    Private FWarningMomentaryDischargeAdjudication As Integer
    ''' <summary>
    ''' 回生エネルギー判定(±2θ)
    ''' ※瞬時回生エネルギー判定
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property WarningMomentaryDischargeAdjudication() As Integer
        Get
            Return FWarningMomentaryDischargeAdjudication
        End Get
        Set(ByVal value As Integer)
            FWarningMomentaryDischargeAdjudication = value
        End Set
    End Property

    ''' <summary>
    ''' Input inertia ratio, set by callers and copied by Assign.
    ''' </summary>
    Private FInertiaRatio As Double
    ''' <summary>
    ''' 入力用慣性比
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property InertiaRatio() As Double
        Get
            Return FInertiaRatio
        End Get
        Set(ByVal value As Double)
            FInertiaRatio = value
        End Set
    End Property

    Private FInertiaAdjudication As Integer
    ''' <summary>
    ''' 慣性判定
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property InertiaAdjudication() As Integer
        Get
            Return FInertiaAdjudication
        End Get
        Set(ByVal value As Integer)
            FInertiaAdjudication = value
        End Set
    End Property

    Private FEffectiveTorqueAdjudication As Integer
    ''' <summary>
    ''' 実効トルク判定
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property EffectiveTorqueAdjudication() As Integer
        Get
            Return FEffectiveTorqueAdjudication
        End Get
        Set(ByVal value As Integer)
            FEffectiveTorqueAdjudication = value
        End Set
    End Property

    ''' <summary>
    ''' Copied from msv_amplifier1 when that column exists; Nothing otherwise.
    ''' </summary>
    Private FAmplifier1 As String
    ''' <summary>
    ''' レギオン:1ドライバ
    ''' その他　:1段目
    ''' ブラシレス:AMP1
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Amplifier1() As String
        Get
            Return FAmplifier1
        End Get
    End Property

    ''' <summary>
    ''' Second amplifier text; see GetMotorList for how a null value is stored.
    ''' </summary>
    Private FAmplifier2 As String
    ''' <summary>
    ''' レギオン:2ドライバ
    ''' その他　:2段目
    ''' ブラシレス:AMP2
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Amplifier2() As String
        Get
            Return FAmplifier2
        End Get
    End Property

    ''' <summary>
    ''' Prices are converted with CInt, which rounds a fraction to the nearest integer and a .5 tie
    ''' to the even one. A null motor or amp price throws, while a null second amp price or gear
    ''' head price leaves 0.
    ''' </summary>
    Private FMotorPrice As Integer
    ''' <summary>
    ''' モータ価格
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property MotorPrice() As Integer
        Get
            Return FMotorPrice
        End Get
    End Property

    Private FAmpPrice As Integer
    ''' <summary>
    ''' アンプ(ドライバ)価格
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property AmpPrice() As Integer
        Get
            Return FAmpPrice
        End Get
    End Property

    Private FAmpPrice2 As Integer
    ''' <summary>
    ''' 2段目アンプ価格
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property AmpPrice2() As Integer
        Get
            Return FAmpPrice2
        End Get
    End Property

    Private FGearHeadPrice As Integer
    ''' <summary>
    ''' GHの価格
    ''' GH以外の場合0が設定される
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property GearHeadPrice() As Integer
        Get
            Return FGearHeadPrice
        End Get
    End Property

    ''' <summary>
    ''' Raw factor from msv_m_warningtorquedef, before it is multiplied by any torque;
    ''' FWarningTorqueLow and FWarningTorqueHigh below are the matching raw factors.
    ''' </summary>
    Private FWarningTorqueDef As Double
    ''' <summary>
    ''' 瞬時最大トルク(下限)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property WarningTorqueDef() As Double
        Get
            Return FWarningTorqueDef
        End Get
    End Property

    Private FWarningTorqueLow As Double
    ''' <summary>
    ''' 瞬時最大トルク(入力)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property WarningTorqueLow() As Double
        Get
            Return FWarningTorqueLow
        End Get
    End Property

    Private FWarningTorqueHigh As Double
    ''' <summary>
    ''' 最大トルク(上限)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property WarningTorqueHigh() As Double
        Get
            Return FWarningTorqueHigh
        End Get
    End Property

    ''' <summary>
    ''' The Display* values are filled by callers for the result screen and copied by Assign;
    ''' nothing in this class computes them.
    ''' </summary>
    Private FDisplayMaxTorque As Double
    ''' <summary>
    ''' 選定結果用(%)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property DisplayMaxTorque() As Double
        Get
            Return FDisplayMaxTorque
        End Get
        Set(value As Double)
            FDisplayMaxTorque = value
        End Set
    End Property

    Private FDisplayEffectiveTorque As Double
    ''' <summary>
    ''' 選定結果用(%)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property DisplayEffectiveTorque() As Double
        Get
            Return FDisplayEffectiveTorque
        End Get
        Set(value As Double)
            FDisplayEffectiveTorque = value
        End Set
    End Property

    Private FDisplayMaxSpeed As Double
    ''' <summary>
    ''' 選定結果用(%)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property DisplayMaxSpeed() As Double
        Get
            Return FDisplayMaxSpeed
        End Get
        Set(value As Double)
            FDisplayMaxSpeed = value
        End Set
    End Property

    Private FDisplayRunningTorque As Double
    ''' <summary>
    ''' 選定結果用(%)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property DisplayRunningTorque() As Double
        Get
            Return FDisplayRunningTorque
        End Get
        Set(value As Double)
            FDisplayRunningTorque = value
        End Set
    End Property

    Private FDisplayEpigeneTorque As Double
    ''' <summary>
    ''' 選定結果用(%)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property DisplayEpigeneTorque() As Double
        Get
            Return FDisplayEpigeneTorque
        End Get
        Set(value As Double)
            FDisplayEpigeneTorque = value
        End Set
    End Property

    Private FDisplayInertia As Double
    ''' <summary>
    ''' 選定結果用(%)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property DisplayInertia() As Double
        Get
            Return FDisplayInertia
        End Get
        Set(value As Double)
            FDisplayInertia = value
        End Set
    End Property

    Private FAllowableMomentMotor As Double
    ''' <summary>
    ''' 軸許容モーメント計算結果
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property AllowableMomentMotor() As Double
        Get
            Return FAllowableMomentMotor
        End Get
        Set(value As Double)
            FAllowableMomentMotor = value
        End Set
    End Property

    Private FAllowableMomentPercent As Double
    ''' <summary>
    ''' 軸許容モーメント%計算結果
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property AllowableMomentPercent() As Double
        Get
            Return FAllowableMomentPercent
        End Get
        Set(value As Double)
            FAllowableMomentPercent = value
        End Set
    End Property

    Private FAllowableMomentAdjudication As Integer
    ''' <summary>
    ''' 軸許容モーメント判定(>100%でNG、SELDBでは2で設定)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property AllowableMomentAdjudication() As Double
        Get
            Return FAllowableMomentAdjudication
        End Get
        Set(value As Double)
            FAllowableMomentAdjudication = value
        End Set
    End Property

    Private FDisplayAllowableDischarge As Double
    ''' <summary>
    ''' 選定結果用(%)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property DisplayAllowableDischarge() As Double
        Get
            Return FDisplayAllowableDischarge
        End Get
        Set(value As Double)
            FDisplayAllowableDischarge = value
        End Set
    End Property

    Private FDisplayMomentaryDischarge As Double
    ''' <summary>
    ''' 選定結果用(%)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property DisplayMomentaryDischarge() As Double
        Get
            Return FDisplayMomentaryDischarge
        End Get
        Set(value As Double)
            FDisplayMomentaryDischarge = value
        End Set
    End Property

    ''' <summary>
    ''' Held as text and set only through the property; Assign copies it.
    ''' </summary>
    Private FRegenerationResistanceLoadRate As String
    Public Property RegenerationResistanceLoadRate() As String
        Get
            Return FRegenerationResistanceLoadRate
        End Get
        Set(ByVal value As String)
            FRegenerationResistanceLoadRate = value
        End Set
    End Property

    ''' <summary>
    ''' Copied as text from msv_pureexternalresistor when that column is present.
    ''' </summary>
    Private FPureExternalResistor As String
    ''' <summary>
    ''' external_resistor (サブミッションシートの記号：ZR)
    ''' "-"値はセットされない
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property PureExternalResistor() As String
        Get
            Return FPureExternalResistor
        End Get
    End Property

    ''' <summary>
    ''' Loaded from msgr_value, and set to 1.0 when the column is missing, so multiplying or
    ''' dividing by it leaves a value unchanged.
    ''' </summary>
    Private FReducingRatioValue As Double
    ''' <summary>
    ''' 減速比計算値
    ''' 分子が1の比を小数点表記した値
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ReducingRatioValue() As Double
        Get
            Return FReducingRatioValue
        End Get
    End Property

    ''' <summary>
    ''' Numeric backlash from msv_s_backlash, kept apart from the text in FBacklash, which comes
    ''' from msv_backlash.
    ''' </summary>
    Private FBacklashValue As Double
    ''' <summary>
    ''' バックラッシュ(分)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property BacklashValue() As Double
        Get
            Return FBacklashValue
        End Get
    End Property

    Private FJL As Double
    ''' <summary>
    ''' 負荷側トルク [N//　m]
    '''   ランニングトルク（位置決めトルク）
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property JL() As Double
        Get
            ' JL has no storage of its own here: it returns FRunningTorque, so JL and
            ' RunningTorque always report the same number.
            Return FRunningTorque '転用 141020
        End Get
        Set(ByVal value As Double)
            FRunningTorque = value '転用 141020
        End Set
    End Property

    ''' <summary>
    ''' The raw msv_m_warningallowabledischarge factor, the same one multiplied into
    ''' FWarningAllowableDischarge.
    ''' </summary>
    Private FWarningAllowableDischargeDetail As Double
    ''' <summary>
    ''' 回生警告用
    ''' 平均回生エネルギー定格トルク％
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property WarningAllowableDischargeDetail() As Double
        Get
            Return FWarningAllowableDischargeDetail
        End Get
    End Property

    ''' <summary>
    ''' 計算処理で考慮してほしい選択事項のリスト
    ''' </summary>
    ''' <remarks></remarks>
#Region "考慮して計算してほしい選択事項のリスト"

    ''' <summary>
    ''' Created with the object and never replaced, so callers add lines through the returned list
    ''' itself. GetPrintString prints these lines first, and Assign appends them to the target's
    ''' list.
    ''' </summary>
    Private FFactorCalcList As New List(Of String)

    Public ReadOnly Property FactorCalcList() As List(Of String)
        Get
            Return FFactorCalcList
        End Get
    End Property
#End Region

    ''' <summary>
    ''' 判定処理
    ''' </summary>
    ''' <remarks>
    ''' FormThree3100/MotorPartsSelection 内の処理を移動
    ''' 各表現を全角・半角で統一した
    ''' -- 対象のシート --
    ''' モータ判定(判定処理)
    ''' モータ判定(比較処理)
    '''
    ''' </remarks>
#Region "判定処理"

    ''' <summary>
    ''' Follows the same ownership rule as FFactorCalcList; GetPrintString prints these lines under
    ''' the judgement heading.
    ''' </summary>
    Private FAdjudicationCalcList As New List(Of String)

    Public ReadOnly Property AdjudicationCalcList() As List(Of String)
        Get
            Return FAdjudicationCalcList
        End Get
    End Property
#End Region

    ''' <summary>
    ''' GetPrintString prints only the first entry of this list, so that entry must exist before
    ''' printing.
    ''' </summary>
    Private FMomentaryDischargeList As New List(Of String) 'add 20130812

    Public ReadOnly Property MomentaryDischargeList() As List(Of String)
        Get
            Return FMomentaryDischargeList
        End Get
    End Property

    ''' <summary>
    ''' Nothing after construction; only SetTorqueList assigns it, and it stores a clone rather than
    ''' the caller's object.
    ''' </summary>
    Private FTorqueList As TTorqueList
    ''' <summary>
    ''' 区間トルクのリスト
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
#Region "区間トルクの設定"

    Public Property TorqueList() As TTorqueList
        Get
            Return FTorqueList
        End Get
        Set(ByVal value As TTorqueList)
            ' Setting goes through SetTorqueList, so the property never keeps the caller's
            ' instance, and assigning Nothing leaves the current list in place.
            SetTorqueList(value)
        End Set
    End Property

    ''' <summary>
    ''' Replaces the stored torque list with the Clone of the argument. A Nothing argument returns
    ''' early and keeps whatever list is already stored, so neither the setter nor Assign can clear
    ''' it.
    ''' </summary>
    Private Sub SetTorqueList(ByVal TorqueList As TTorqueList)
        If TorqueList Is Nothing Then
            Exit Sub
        End If

        If FTorqueList IsNot Nothing Then
            FTorqueList = Nothing
        End If

        ' Storing the Clone result means this motor holds the object that Clone returns, not the
        ' caller's reference; this matters when Assign passes another motor's list.
        FTorqueList = TorqueList.Clone
    End Sub
#End Region

    ''' <summary>
    ''' False by default and reset to False by GetMotorList for every row, then set True only when
    ''' the query carries any of the t1, t8, t9 or t2 columns; AdjudicationResultStr checks it.
    ''' </summary>
    Private FIsBrushless As Boolean = False
    Public Property IsBrushless() As Boolean
        Get
            Return FIsBrushless
        End Get
        Set(ByVal value As Boolean)
            FIsBrushless = value
        End Set
    End Property

    ''' <summary>
    ''' GetMotorList writes False here on brushless rows whose msv_mswc is null or not 1; otherwise
    ''' the value is left to callers and Assign.
    ''' </summary>
    Private FIsWithCable As Boolean = False
    Public Property IsWithCable() As Boolean
        Get
            Return FIsWithCable
        End Get
        Set(ByVal value As Boolean)
            FIsWithCable = value
        End Set
    End Property

    ''' <summary>
    ''' Per-motor map from short keys such as t1, t8, j1 or mbl_msgr_cd to values stored as text.
    ''' GetMotorList fills it only for brushless rows, and Assign makes the target share this same
    ''' dictionary object instead of copying its entries.
    ''' </summary>
    Private FBrushless As New Dictionary(Of String, String)

    Public ReadOnly Property Brushless() As Dictionary(Of String, String)
        Get
            Return FBrushless
        End Get
    End Property

    ''' <summary>
    ''' Tab sheet names are not loaded by GetMotorList; callers set them through the properties
    ''' below.
    ''' </summary>
    Private FTabSheetBattery As String
    Private FTabSheetInterface As String
    Private FTabSheetBatteryBrushless As String
    Private FTabSheetSetterB As String
    '追加 20170407
    Private FTabSheetInterfaceBrushless As String

    ' 各メーカーのモータをシリーズのタブシート名ごとに区別する
    ' サブミッションのファイルにてタブシート名を分けているため
    ' タブシート名にて分ける

    Public Property TabSheetBattery() As String
        Get
            Return FTabSheetBattery
        End Get
        Set(ByVal value As String)
            FTabSheetBattery = value
        End Set
    End Property

    Public Property TabSheetInterface() As String
        Get
            Return FTabSheetInterface
        End Get
        Set(ByVal value As String)
            FTabSheetInterface = value
        End Set
    End Property

    Public Property TabSheetBatteryBrushless() As String
        Get
            Return FTabSheetBatteryBrushless
        End Get
        Set(ByVal value As String)
            FTabSheetBatteryBrushless = value
        End Set
    End Property

    '追加 20170407
    Public Property TabSheetInterfaceBrushless() As String
        Get
            Return FTabSheetInterfaceBrushless
        End Get
        Set(ByVal value As String)
            FTabSheetInterfaceBrushless = value
        End Set
    End Property


    Public Property TabSheetSetterB() As String
        Get
            Return FTabSheetSetterB
        End Get
        Set(ByVal value As String)
            FTabSheetSetterB = value
        End Set
    End Property


    ''' <summary>
    ''' 出力用に全角文字に変換
    ''' </summary>
    ''' <param name="Adjudication"></param>
    ''' <returns></returns>
    ''' <remarks>全角変換先のマスタがDic_Result、m_adjudication</remarks>
    Private Function GetAdjudicationStr(ByVal Adjudication As Integer) As String
        ' Str stays empty while this motor's FAdjudication is False; in that case the shared table
        ' is never consulted.
        Dim Str As String = ""
        ' The table is read from My.Forms.FormMain.FormMainMotor, not from this motor, so
        ' Initialize must have run on that instance. Reading its private FAdjudicationStr is
        ' allowed because both objects are TMotor.
        Dim motor As TMotor = My.Forms.FormMain.FormMainMotor

        If (Not (FAdjudication)) Then
            Str = ""
        Else
            ' CStr turns the code into the dictionary key, so 3 looks up "3"; a code missing from
            ' the table makes Item throw KeyNotFoundException.
            Str = motor.FAdjudicationStr.Item(CStr(Adjudication))
        End If
        Return Str
    End Function

    ''' <summary>
    ''' 回生抵抗負荷率(連続使用%)
    ''' </summary>
    ''' <param name="RegenerationResistanceLoadRate"></param>
    ''' <remarks></remarks>
    Private Sub SetRegenerationResistanceLoadRate(ByVal RegenerationResistanceLoadRate As String)

    End Sub
    ' =============================================================================
    '   機能   : 低速度判定
    '   EDIT   : 
    ' =============================================================================
    Public Function MinSpeedAdjudicationStr() As String
        ' Each of these *Str functions passes one stored judgement code to GetAdjudicationStr, so
        ' they all return "" while FAdjudication is False and need the main form's table to be
        ' loaded otherwise.
        Return (GetAdjudicationStr(Me.FMinSpeedAdjudication))
    End Function

    ' =============================================================================
    '   機能   : 最高速度判定
    '   EDIT   : 
    ' =============================================================================
    Public Function MaxSpeedAdjudicationStr() As String
        Return (GetAdjudicationStr(Me.FMaxSpeedAdjudication))
    End Function

    ' =============================================================================
    '   機能   : 最大トルク判定
    '   EDIT   : 
    ' =============================================================================
    Public Function MaxTorqueAdjudicationStr() As String
        Return (GetAdjudicationStr(Me.FMaxTorqueAdjudication))
    End Function

    ' =============================================================================
    '   機能   : 負荷軸総合WK2判定
    '   EDIT   : 
    ' =============================================================================
    Public Function RunningTorqueAdjudicationStr() As String
        Return (GetAdjudicationStr(Me.FRunningTorqueAdjudication))
    End Function

    ' =============================================================================
    '   機能   : 筐体温度判定
    '   EDIT   : 
    ' =============================================================================
    Public Function EpigeneTorqueAdjudicationStr() As String
        Return (GetAdjudicationStr(Me.FEpigeneTorqueAdjudication))
    End Function

    ' =============================================================================
    '   機能   : 平均回生エネルギー判定
    '   EDIT   : 
    ' =============================================================================
    Public Function AllowableDischargeAdjudicationStr() As String
        Return (GetAdjudicationStr(Me.FAllowableDischargeAdjudication))
    End Function

    ' =============================================================================
    '   機能   : 瞬時回生エネルギー判定
    '   EDIT   : 
    ' =============================================================================
    Public Function WarningMomentaryDischargeAdjudicationStr() As String
        Return (GetAdjudicationStr(Me.FWarningMomentaryDischargeAdjudication))
    End Function

    ' =============================================================================
    '   機能   : 慣性比判定
    '   EDIT   : 
    ' =============================================================================
    Public Function InertiaAdjudicationStr() As String
        Return (GetAdjudicationStr(Me.FInertiaAdjudication))
    End Function

    ' =============================================================================
    '   機能   : 実効トルク判定
    '   EDIT   : 
    ' =============================================================================
    Public Function EffectiveTorqueAdjudicationStr() As String
        Return (GetAdjudicationStr(Me.FEffectiveTorqueAdjudication))
    End Function

    ' =============================================================================
    '   機能   : 判定結果
    '   EDIT   : 
    ' =============================================================================
    Public Function AdjudicationResultStr() As String

        'ブラシレスモータかつ回生エネルギが8倍以上の場合
        If IsBrushless AndAlso AllowableDischargeMax >= 8 Then
            ' Worked example: with IsBrushless True, AllowableDischargeMax 9.5 and a result of 5,
            ' the text for code 3 is returned. A result of 5 with AllowableDischargeMax 7.9, or
            ' with a non-brushless motor, returns code 5's text.
            If FAdjudicationResult = 5 Then '回生型NG仮定
                '回生型NGの場合、アンプがOVRを超えていてもないものと仮定する。
                '回生抵抗無しならモータはOKとなる、という要件により
                Return (GetAdjudicationStr(3)) '回生型OK(モータOK)
            Else
                ' Any other code in the brushless branch is shown unchanged, exactly as the
                ' fall-through below shows it.
                Return (GetAdjudicationStr(FAdjudicationResult))
            End If
        End If
        '上記以外の場合は通常の処理
        Return (GetAdjudicationStr(FAdjudicationResult))
    End Function

    ' =============================================================================
    '   機能   : 軸許容モーメント判定
    '   EDIT   : 
    ' =============================================================================
    Public Function AllowableMomentAdjudicationStr() As String
        Return (GetAdjudicationStr(Me.FAllowableMomentAdjudication))
    End Function

    ' =============================================================================
    '   機能   : 動的回生抵抗器取り付け不可判定
    '   EDIT   : 
    ' =============================================================================
    Public Function RegenerativeResistorNGResultStr() As String
        ' Always asks for code 3 and ignores the stored results; it still returns "" when
        ' FAdjudication is False.
        Return (GetAdjudicationStr(3))
    End Function
    ' =============================================================================
    '   機能   : 印刷用の文字列作成
    '   EDIT   : 
    ' =============================================================================
    Public Function GetPrintString() As String

        ' Builds the report as a list of lines joined with CRLF: calculation factors, torque list
        ' status, judgement lines, then a header and the first momentary discharge entry.
        ' TorqueList must have been set and MomentaryDischargeList must hold an entry; otherwise
        ' the exception propagates after the Finally block runs.
        Dim strList As List(Of String) = New List(Of String)
        Dim Result As String

        Try
            '選択要素の受け渡し項目（仮）
            strList.Add("-- 選択要素の受け渡し出力 --")
            ' The live lists are read, not copied, so the report reflects their contents at the
            ' moment of the call.
            strList.AddRange(Me.FactorCalcList)

            '区間トルク
            strList.Add("-- 区間トルク --")
            ' Status is read from the clone stored through TorqueList or Assign.
            strList.Add(Me.FTorqueList.Status)

            '判定処理
            strList.Add("-- 判定処理 --")
            strList.AddRange(Me.AdjudicationCalcList)
            strList.Add("-- 瞬時回生エネルギー表 --")
            ' Fixed-width header for the columns of the momentary discharge entry printed on the
            ' next line.
            strList.Add(" No        Er(J)        Ec(J)        Em(J)         E(J)         t(s)         P(W) 回生区間番号")
            ' Replace turns the CRLF breaks inside the stored entry into tabs, so the whole first
            ' entry prints on one line of the report.
            strList.Add(Me.MomentaryDischargeList(0).Replace(vbCrLf, vbTab))
            strList.Add("")
            strList.Add("")

            '結果を文字列にして返す
            Result = String.Join(vbCrLf, strList)
        Finally

            ' Clears only the local line list; the joined string in Result is a separate object,
            ' so emptying the list does not change what is returned.
            strList.Clear()

        End Try

        Return Result
    End Function

    ' =============================================================================
    '   機能   : 代入
    '   EDIT   : 
    ' =============================================================================
    Public Sub Assign(ByVal Source As Object)
        ' Copies another TMotor's values into this one; any other object type is ignored without
        ' error. Scalars and strings are copied through the source's properties, the three
        ' calculation lists are appended, the torque list is cloned, and the Brushless dictionary
        ' is shared.
        If TypeOf Source Is TMotor Then
            Dim Motor As TMotor = CType(Source, TMotor)
            Me.FFunction = Motor.FunctionValue
            Me.FSeries = Motor.SeriesValue
            Me.FMxcID = Motor.MxcID
            Me.FMmpID = Motor.MmpID
            Me.FID = Motor.ID
            Me.FModel = Motor.Model
            Me.FAmplifier = Motor.Amplifier
            Me.FOutput = Motor.Output
            Me.FPhase = Motor.Phase
            Me.FSupply = Motor.Supply
            Me.FEncoder = Motor.Encoder
            Me.FGear = Motor.Gear
            Me.FGearValue = Motor.GearValue
            Me.FGearID = Motor.GearID
            Me.FBrake = Motor.Brake
            Me.FBrakeValue = Motor.BrakeValue
            Me.FBacklash = Motor.Backlash
            Me.FOilSeal = Motor.OilSeal
            Me.FMotorShaft = Motor.MotorShaft
            Me.FInterface = Motor.InterfaceValue
            Me.FGearType = Motor.GearType
            Me.FReducingRatio = Motor.ReducingRatio
            Me.FConnectImage = Motor.ConnectImage
            Me.FRotorInertia = Motor.RotorInertia
            Me.FWarningInertia = Motor.WarningInertia
            Me.FMaxTorque = Motor.MaxTorque
            Me.FRatedTorque = Motor.RatedTorque
            Me.FStallTorque = Motor.StallTorque
            Me.FMaxSpeed = Motor.MaxSpeed
            Me.FTripSupply = Motor.TripSupply
            Me.FRatedSupply = Motor.RatedSupply
            Me.FCapacitor = Motor.Capacitor
            Me.FPhaseResistance = Motor.PhaseResistance
            Me.FRatedCurrent = Motor.RatedCurrent
            Me.FAllowableDischarge = Motor.AllowableDischarge
            Me.FMomentaryDischarge = Motor.MomentaryDischarge
            Me.FWarningAllowableDischarge = Motor.WarningAllowableDischarge
            Me.FWarningMomentaryDischarge = Motor.WarningMomentaryDischarge
            Me.FWarningTorqueDefMax = Motor.WarningTorqueDefMax
            Me.FWarningTorqueHighMax = Motor.WarningTorqueHighMax
            Me.FWarningTorqueLowMax = Motor.WarningTorqueLowMax
            Me.FWarningTorqueDefEffective = Motor.WarningTorqueDefEffective
            Me.FWarningTorqueHighEffective = Motor.WarningTorqueHighEffective
            Me.FWarningTorqueLowEffective = Motor.WarningTorqueLowEffective
            Me.FRatedSpeed = Motor.RatedSpeed
            Me.FGearInertia = Motor.GearInertia
            Me.FGearTorque = Motor.GearTorque
            Me.FGearEta = Motor.GearEta
            Me.FExternalResistor = Motor.ExternalResistor
            Me.FExternalResistorCapacity = Motor.ExternalResistorCapacity
            Me.FRunningTorque = Motor.RunningTorque
            Me.FEpigeneTorque = Motor.EpigeneTorque
            Me.FAdjudication = Motor.Adjudication
            Me.FNecessityMaxTorque = Motor.NecessityMaxTorque
            Me.FEffectiveTorque = Motor.EffectiveTorque
            Me.FEffectiveTorquePercent = Motor.EffectiveTorquePercent
            Me.FMaxTorquePercent = Motor.MaxTorquePercent
            Me.FAllowableDischargeMax = Motor.AllowableDischargeMax
            Me.FMomentaryDischargeMax = Motor.MomentaryDischargeMax
            Me.FAdjudicationResult = Motor.AdjudicationResult
            Me.FMinSpeedAdjudication = Motor.MinSpeedAdjudication
            Me.FMaxSpeedAdjudication = Motor.MaxSpeedAdjudication
            Me.FMaxTorqueAdjudication = Motor.MaxTorqueAdjudication
            Me.FMinSpeedMin = Motor.MinSpeedMin
            Me.FMaxSpeedMax = Motor.MaxSpeedMax
            ' FMinSpeed has no setter, so the source's private field is read directly, which the
            ' language allows between instances of the same class.
            Me.FMinSpeed = Motor.FMinSpeed
            Me.FRunningTorqueMax = Motor.RunningTorqueMax
            Me.FRunningTorqueMaxPercent = Motor.RunningTorqueMaxPercent
            Me.FRunningTorqueAdjudication = Motor.RunningTorqueAdjudication
            Me.FEpigeneTorqueMax = Motor.EpigeneTorqueMax
            Me.FEpigeneTorqueMaxPercent = Motor.EpigeneTorqueMaxPercent
            Me.FEpigeneTorqueAdjudication = Motor.EpigeneTorqueAdjudication
            Me.FAllowableDischargeAdjudication = Motor.AllowableDischargeAdjudication
            Me.FWarningMomentaryDischargeAdjudication = Motor.WarningMomentaryDischargeAdjudication
            Me.FInertiaRatio = Motor.InertiaRatio
            Me.FInertiaAdjudication = Motor.InertiaAdjudication
            Me.FEffectiveTorqueAdjudication = Motor.EffectiveTorqueAdjudication
            Me.FAmplifier1 = Motor.Amplifier1
            Me.FAmplifier2 = Motor.Amplifier2
            Me.FMotorPrice = Motor.MotorPrice
            Me.FAmpPrice = Motor.AmpPrice
            Me.FAmpPrice2 = Motor.AmpPrice2
            Me.FWarningTorqueDef = Motor.WarningTorqueDef
            Me.FWarningTorqueLow = Motor.WarningTorqueLow
            Me.FWarningTorqueHigh = Motor.WarningTorqueHigh
            Me.FDisplayMaxTorque = Motor.DisplayMaxTorque
            Me.FDisplayEffectiveTorque = Motor.DisplayEffectiveTorque
            Me.FDisplayMaxSpeed = Motor.DisplayMaxSpeed
            Me.FDisplayRunningTorque = Motor.DisplayRunningTorque
            Me.FDisplayEpigeneTorque = Motor.DisplayEpigeneTorque
            Me.FDisplayInertia = Motor.DisplayInertia
            Me.FDisplayAllowableDischarge = Motor.DisplayAllowableDischarge
            Me.FDisplayMomentaryDischarge = Motor.DisplayMomentaryDischarge
            Me.FRegenerationResistanceLoadRate = Motor.RegenerationResistanceLoadRate
            Me.FPureExternalResistor = Motor.PureExternalResistor
            Me.FReducingRatioValue = Motor.ReducingRatioValue '20120203
            Me.FBacklashValue = Motor.BacklashValue
            Me.FJL = Motor.JL
            Me.FWarningAllowableDischargeDetail = Motor.WarningAllowableDischargeDetail
            ' AddRange appends, so a motor that already has lines keeps them ahead of the source's
            ' lines; a new TMotor ends up with the same lines as the source.
            Me.FFactorCalcList.AddRange(Motor.FactorCalcList)
            Me.FAdjudicationCalcList.AddRange(Motor.AdjudicationCalcList) '20120322
            Me.FMomentaryDischargeList.AddRange(Motor.MomentaryDischargeList)
            ' Goes through SetTorqueList, so this motor gets a clone; a source with no torque list
            ' leaves this motor's list unchanged.
            SetTorqueList(Motor.TorqueList)

            'ブラシレスモータに関するIF
            ' 2011.02.25 ブラシレス関連追加
            Me.FGearHead = Motor.GearHead
            Me.FGearHeadPrice = Motor.GearHeadPrice
            ' Set through the property, which only stores the flag.
            Me.IsBrushless = Motor.IsBrushless
            ' Shares the source's dictionary object, so adding or changing a Brushless entry on
            ' either motor afterwards is seen by both.
            Me.FBrushless = Motor.Brushless
            Me.FIsWithCable = Motor.IsWithCable
            Me.FWithPowerCable = Motor.WithPowerCable
        End If
    End Sub

    ' =============================================================================
    '   機能   : クリエイト
    '   EDIT   : 
    ' =============================================================================
    Public Sub New()
        MyBase.New()
        ' TorqueList starts as Nothing; GetPrintString needs it set first, either through the
        ' property or through Assign.
        Me.FTorqueList = Nothing
    End Sub
    ' =============================================================================
    '   機能   : SQLにてモータ候補リストを返す
    '   EDIT   : 
    ' =============================================================================
    Public Shared Function GetMotorList(ByVal Query As TADOQuery) As TMotorList
        '   候補モータを設定
        Dim Motor As TMotor
        ' Builds one new TMotor per row of Query.DataTable, which the caller must already have
        ' opened. Each field is set only if its column exists, so one query shape can serve
        ' different motor kinds. A null value in a present column is skipped only where IsDBNull
        ' is checked; elsewhere CStr, CInt or CDbl of DBNull throws and aborts the whole list.
        Dim MotorList As TMotorList = New TMotorList
        Dim Columns As DataColumnCollection

        ' Columns is read once and reused for every Contains check, because all rows share the
        ' table's schema.
        Columns = Query.DataTable.Columns
        For Each row As DataRow In Query.DataTable.Rows
            ' A new object per row keeps each motor's dictionary, lists and cable object separate
            ' from every other motor's.
            Motor = New TMotor()

            With row
                '******************************************************
                '* プロパティの設定（元処理の動作と変わらずと想定）

                '機能(SQL : mmf_value)
                If Columns.Contains("mmf_value") Then _
                Motor.FFunction = CStr(.Item("mmf_value"))

                'シリーズ(SQL : tms_name)
                If Columns.Contains("tms_name") Then _
                Motor.FSeries = CStr(.Item("tms_name")) '20130530

                '2013.04.04
                'ブラシレスはプロパティのm_motor_series_c がnullだが、インタフェースの場合はシリーズに入力がある
                'tm_motor_series_tms_interface.tms_name にセット
                'tm_motor_series_tms.tms_name => コード表設定(128)
                If Columns.Contains("tms_interface") Then _
                Motor.FInterface = CStr(.Item("tms_interface"))

                '出力固有ID(SQL : mxc_cd)
                If Columns.Contains("mxc_cd") Then _
                Motor.FMxcID = CInt(.Item("mxc_cd"))

                'モータ固有ID(SQL : mmp_cd)
                If Columns.Contains("mmp_cd") Then _
                Motor.FMmpID = CInt(.Item("mmp_cd"))

                '固有ID(SQL : msv_cd)
                If Columns.Contains("msv_cd") Then _
                Motor.FID = CInt(.Item("msv_cd"))

                'モデル(SQL : msv_model_all)
                If Columns.Contains("msv_model_all") Then _
                Motor.FModel = CStr(.Item("msv_model_all"))

                'アンプ種別(SQL : msv_amplifier)
                If Columns.Contains("msv_amplifier") Then _
                Motor.FAmplifier = CStr(.Item("msv_amplifier"))

                'GH(SQL : mbl_msmg_model)
                If Columns.Contains("mbl_msmg_model") AndAlso _
                Not (IsDBNull(.Item("mbl_msmg_model"))) Then _
                Motor.FGearHead = CStr(.Item("mbl_msmg_model"))

                'GH価格(SQL : mbl_msmg_price)
                If Columns.Contains("mbl_msmg_price") AndAlso _
                Not (IsDBNull(.Item("mbl_msmg_price"))) Then _
                Motor.FGearHeadPrice = CInt(.Item("mbl_msmg_price"))

                'モータシャフトID(SQL : mxc_msms_cd)
                If Columns.Contains("mxc_msms_cd") AndAlso _
                Not (IsDBNull(.Item("mxc_msms_cd"))) Then _
                Motor.FMotorShaftID = CInt(.Item("mxc_msms_cd"))

                'ギヤシャフトID(SQL : mxc_msgs_cd)
                If Columns.Contains("mxc_msgs_cd") AndAlso _
                Not (IsDBNull(.Item("mxc_msgs_cd"))) Then _
                Motor.FGearShaftID = CInt(.Item("mxc_msgs_cd"))

                'OUTPUT(SQL : mso_name)
                If Columns.Contains("mso_name") Then _
                Motor.FOutput = CStr(.Item("mso_name"))

                '相数(SQL : msp_name)
                If Columns.Contains("msp_name") Then _
                Motor.FPhase = CStr(.Item("msp_name"))

                '電源(SQL : mss_name)
                If Columns.Contains("mss_name") Then _
                Motor.FSupply = CStr(.Item("mss_name"))

                '定格電圧(SQL : mss_n_supply)
                If Columns.Contains("mss_n_supply") Then _
                Motor.FRatedSupply = CDbl(.Item("mss_n_supply"))

                'エンコーダ仕様(SQL : mse_name)
                If Columns.Contains("mse_name") Then _
                Motor.FEncoder = CStr(.Item("mse_name"))

                'ギヤ(SQL : msmg_name)
                If Columns.Contains("msmg_name") Then _
                Motor.FGear = CStr(.Item("msmg_name"))

                'ギヤ比/出力(SQL : msmg_value)
                If Columns.Contains("msmg_value") Then _
                Motor.FGearValue = CStr(.Item("msmg_value"))

                'ギヤ/出力固有ID(SQL : msv_msmg_cd)
                If Columns.Contains("msv_msmg_cd") Then _
                Motor.FGearID = CInt(.Item("msv_msmg_cd"))

                'ブレーキ(SQL : msb_name)
                If Columns.Contains("msb_name") Then _
                Motor.FBrake = CStr(.Item("msb_name"))

                'ブレーキ(SQL : msb_value)
                If Columns.Contains("msb_value") Then _
                Motor.FBrakeValue = CStr(.Item("msb_value"))

                '減速比表示(SQL : msgr_name)
                If Columns.Contains("msgr_name") Then
                    ' msgr_name wins whenever the column exists, even when its value is null, in
                    ' which case CStr throws; mbl_msgr_cd is used only when that column is
                    ' missing.
                    Motor.FReducingRatio = CStr(.Item("msgr_name"))
                ElseIf Columns.Contains("mbl_msgr_cd") AndAlso _
                    Not (IsDBNull(.Item("mbl_msgr_cd"))) AndAlso _
                    Not (String.IsNullOrEmpty(CStr(.Item("mbl_msgr_cd")))) Then
                    ' This fallback keeps the raw text, for example a value with a slash; the
                    ' brushless block below turns the same column into a decimal for the Brushless
                    ' dictionary.
                    Motor.FReducingRatio = CStr(.Item("mbl_msgr_cd"))
                End If

                '全角括弧のモータ仕様(SQL : moc_value)
                If Columns.Contains("moc_value") Then _
                Motor.FConnectImage = CStr(.Item("moc_value"))

                'バックラッシュ(SQL : msv_backlash)
                If Columns.Contains("msv_backlash") Then _
                Motor.FBacklash = CStr(.Item("msv_backlash"))

                'オイルシール(SQL : msos_name)
                If Columns.Contains("msos_name") Then
                    Motor.FOilSeal = CStr(.Item("msos_name"))
                Else
                    ' Stored only when the column is absent; a null value in a present column goes
                    ' through CStr above instead.
                    Motor.FOilSeal = "-"
                End If

                'ロータイナーシャ(SQL : msv_s_rotorinertia)
                If Columns.Contains("msv_s_rotorinertia") Then _
                Motor.FRotorInertia = CDbl(.Item("msv_s_rotorinertia"))

                '慣性比警告値(SQL : msv_m_warninginertia)
                If Columns.Contains("msv_m_warninginertia") AndAlso _
                Not (IsDBNull(.Item("msv_m_warninginertia"))) Then _
                Motor.FWarningInertia = CDbl(.Item("msv_m_warninginertia"))

                '最大トルク(SQL : msv_s_maxtorque)
                If Columns.Contains("msv_s_maxtorque") Then _
                Motor.FMaxTorque = CDbl(.Item("msv_s_maxtorque"))

                '定格トルク(SQL : msv_s_ratedtorque)
                If Columns.Contains("msv_s_ratedtorque") Then _
                Motor.FRatedTorque = CDbl(.Item("msv_s_ratedtorque"))

                '瞬間最大トルク(SQL : msv_s_stall_torque)
                If Columns.Contains("msv_s_stall_torque") AndAlso _
                Not (IsDBNull(.Item("msv_s_stall_torque"))) Then _
                Motor.FStallTorque = CDbl(.Item("msv_s_stall_torque"))

                '最高速度(SQL : msv_s_maxspeed)
                If Columns.Contains("msv_s_maxspeed") Then _
                Motor.FMaxSpeed = CDbl(.Item("msv_s_maxspeed"))

                '最低速度(SQL : msv_s_minspeed)
                If Columns.Contains("msv_s_minspeed") Then _
                Motor.FMinSpeed = CDbl(.Item("msv_s_minspeed"))

                'トリップ電圧(SQL : msv_m_tripsupply)
                If Columns.Contains("msv_m_tripsupply") Then _
                Motor.FTripSupply = CDbl(.Item("msv_m_tripsupply"))

                'コンデンサー容量(SQL : msv_m_capacitor)
                If Columns.Contains("msv_m_capacitor") Then _
                Motor.FCapacitor = CDbl(.Item("msv_m_capacitor"))

                '相巻線抵抗値(SQL : msv_s_phaseresistance)
                If Columns.Contains("msv_s_phaseresistance") Then _
                Motor.FPhaseResistance = CDbl(.Item("msv_s_phaseresistance"))

                '定格電流(SQL : msv_s_ratedcurrent)
                If Columns.Contains("msv_s_ratedcurrent") Then _
                Motor.FRatedCurrent = CDbl(.Item("msv_s_ratedcurrent"))

                '平均回生エネルギー(SQL : msv_m_allowabledischarge)
                If Columns.Contains("msv_m_allowabledischarge") Then _
                Motor.FAllowableDischarge = CDbl(.Item("msv_m_allowabledischarge"))

                '瞬時回生エネルギー(SQL : msv_m_momentarydischarge)
                If Columns.Contains("msv_m_momentarydischarge") Then _
                Motor.FMomentaryDischarge = CDbl(.Item("msv_m_momentarydischarge"))

                '平均回生エネルギー警告値(SQL : msv_m_allowabledischarge,msv_m_warningallowabledischarge)
                If Columns.Contains("msv_m_allowabledischarge") AndAlso _
                Columns.Contains("msv_m_warningallowabledischarge") Then _
                Motor.FWarningAllowableDischarge = _
                    Double.Parse(CStr(.Item("msv_m_allowabledischarge"))) * _
                    Double.Parse(CStr(.Item("msv_m_warningallowabledischarge")))

                '瞬時回生エネルギー警告値(SQL : msv_m_momentarydischarge,msv_m_warningmomentarydischarge)
                If Columns.Contains("msv_m_momentarydischarge") AndAlso _
                Columns.Contains("msv_m_warningmomentarydischarge") Then _
                Motor.FWarningMomentaryDischarge = _
                    Double.Parse(CStr(.Item("msv_m_momentarydischarge"))) * _
                    Double.Parse(CStr(.Item("msv_m_warningmomentarydischarge")))

                '瞬時最大トルク下限(SQL : msv_s_maxtorque,msv_m_warningtorquedef)
                If Columns.Contains("msv_s_maxtorque") AndAlso _
                Columns.Contains("msv_m_warningtorquedef") Then _
                Motor.FWarningTorqueDefMax = _
                    Double.Parse(CStr(.Item("msv_s_maxtorque"))) * _
                    Double.Parse(CStr(.Item("msv_m_warningtorquedef")))

                '瞬時最大トルク上限(SQL : msv_s_maxtorque,msv_m_warningtorquehigh)
                If Columns.Contains("msv_s_maxtorque") AndAlso _
                Columns.Contains("msv_m_warningtorquehigh") Then _
                Motor.FWarningTorqueHighMax = _
                    Double.Parse(CStr(.Item("msv_s_maxtorque"))) * _
                    Double.Parse(CStr(.Item("msv_m_warningtorquehigh")))

                '瞬時最大トルク入力下限値(SQL : msv_s_maxtorque,msv_m_warningtorquelow)
                If Columns.Contains("msv_s_maxtorque") AndAlso _
                Columns.Contains("msv_m_warningtorquelow") Then _
                Motor.FWarningTorqueLowMax = _
                    Double.Parse(CStr(.Item("msv_s_maxtorque"))) * _
                    Double.Parse(CStr(.Item("msv_m_warningtorquelow")))

                ' * 実行のトルク警告関連
                '瞬時最大トルク下限実行(SQL : msv_s_ratedtorque,msv_m_warningtorquedef)
                If Columns.Contains("msv_s_ratedtorque") AndAlso _
                Columns.Contains("msv_m_warningtorquedef") Then _
                Motor.FWarningTorqueDefEffective = _
                    Double.Parse(CStr(.Item("msv_s_ratedtorque"))) * _
                    Double.Parse(CStr(.Item("msv_m_warningtorquedef")))

                '瞬時最大トルク上限実行(SQL : msv_s_ratedtorque,msv_m_warningtorquehigh)
                If Columns.Contains("msv_s_ratedtorque") And _
                    Columns.Contains("msv_m_warningtorquehigh") Then
                    ' And evaluates both Contains calls instead of stopping at the first False;
                    ' with two plain Boolean checks the outcome is the same as AndAlso.
                    Motor.FWarningTorqueHighEffective = _
                        Double.Parse(CStr(.Item("msv_s_ratedtorque"))) * _
                        Double.Parse(CStr(.Item("msv_m_warningtorquehigh")))
                End If

                '瞬時最大トルク警告最小値(SQL : msv_s_ratedtorque,msv_m_warningtorquelow)
                If Columns.Contains("msv_m_warningtorquelow") And _
                Columns.Contains("msv_s_ratedtorque") Then
                    Motor.FWarningTorqueLowEffective = _
                        Double.Parse(CStr(.Item("msv_s_ratedtorque"))) * _
                        Double.Parse(CStr(.Item("msv_m_warningtorquelow")))
                End If

                ' * 100%のトルク警告関連
                '定格速度(SQL : msv_s_ratedspeed)
                If Columns.Contains("msv_s_ratedspeed") Then _
                Motor.FRatedSpeed = CDbl(.Item("msv_s_ratedspeed"))

                'ギヤイナーシャ(SQL : msv_gearinertia)
                If Columns.Contains("msv_gearinertia") Then _
                Motor.FGearInertia = CDbl(.Item("msv_gearinertia"))

                'ギヤ定格トルク(SQL : msv_geartorque)
                If Columns.Contains("msv_geartorque") Then _
                Motor.FGearTorque = CDbl(.Item("msv_geartorque"))

                'ギヤ効率(SQL : msv_m_geareta)
                If Columns.Contains("msv_m_geareta") Then _
                Motor.FGearEta = CDbl(.Item("msv_m_geareta"))

                '負荷軸総合WK2(SQL : msv_s_ratedtorque,msv_m_warningtorquedef)
                If Columns.Contains("msv_s_ratedtorque") And _
                Columns.Contains("msv_m_warningtorquedef") Then
                    ' FRunningTorque and FEpigeneTorque both start from rated torque times the def
                    ' factor, the same product as FWarningTorqueDefEffective; for example, 0.64 Nm
                    ' times 1.0 gives 0.64 for all three.
                    Motor.FRunningTorque = _
                        Double.Parse(CStr(.Item("msv_s_ratedtorque"))) * _
                        Double.Parse(CStr(.Item("msv_m_warningtorquedef")))

                    '筐体温度上昇トルク(SQL : msv_s_ratedtorque,msv_m_warningtorquedef)
                    Motor.FEpigeneTorque = _
                        Double.Parse(CStr(.Item("msv_s_ratedtorque"))) * _
                        Double.Parse(CStr(.Item("msv_m_warningtorquedef")))
                End If

                '外部回生抵抗器(SQL : msv_m_externalresistor)
                If Columns.Contains("msv_m_externalresistor") Then _
                Motor.FExternalResistor = CDbl(.Item("msv_m_externalresistor")) '20121018

                '外部回生抵抗器許容消費電力(SQL : msv_m_externalresistorcapacity)
                If Columns.Contains("msv_m_externalresistorcapacity") Then _
                    Motor.FExternalResistorCapacity = _
                        CDbl(.Item("msv_m_externalresistorcapacity"))

                '減速比計算値(SQL : msgr_value)
                If Columns.Contains("msgr_value") Then
                    ' CDbl of the numeric ratio column; the 1.0 in the Else branch applies only
                    ' when the column is absent.
                    Motor.FReducingRatioValue = CDbl(.Item("msgr_value")) '20120203
                Else
                    Motor.FReducingRatioValue = 1.0
                End If

                'バックラッシュ(分)(SQL : msv_s_backlash)
                If Columns.Contains("msv_s_backlash") Then _
                Motor.FBacklashValue = CDbl(.Item("msv_s_backlash"))

                '平均回生エネルギー定格トルク％(SQL : msv_m_warningallowabledischarge)
                If Columns.Contains("msv_m_warningallowabledischarge") Then _
                    Motor.FWarningAllowableDischargeDetail = _
                        CDbl(.Item("msv_m_warningallowabledischarge"))

                'アンプ1段目(SQL : msv_amplifier1)
                If Columns.Contains("msv_amplifier1") Then _
                Motor.FAmplifier1 = CStr(.Item("msv_amplifier1"))

                'アンプ2段目(SQL : msv_amplifier2)
                If Columns.Contains("msv_amplifier2") Then
                    If IsDBNull(.Item("msv_amplifier2")) Then
                        ' A null second amplifier becomes "", so Nothing in FAmplifier2 means only
                        ' that the column was missing.
                        Motor.FAmplifier2 = "" 'empty
                    Else
                        Motor.FAmplifier2 = CStr(.Item("msv_amplifier2"))
                    End If
                End If

                'モータ価格(SQL : msv_motor_price)
                If Columns.Contains("msv_motor_price") Then _
                Motor.FMotorPrice = CInt(.Item("msv_motor_price"))

                'アンプ価格(SQL : msv_amp_price)
                If Columns.Contains("msv_amp_price") Then _
                Motor.FAmpPrice = CInt(.Item("msv_amp_price"))

                '2段目アンプ価格(SQL : msv_amp_price2)
                If Columns.Contains("msv_amp_price2") AndAlso _
                Not (IsDBNull(.Item("msv_amp_price2"))) Then _
                Motor.FAmpPrice2 = CInt(.Item("msv_amp_price2"))

                '瞬時最大トルク(下限)(SQL : msv_m_warningtorquedef)
                If Columns.Contains("msv_m_warningtorquedef") Then _
                Motor.FWarningTorqueDef = CDbl(.Item("msv_m_warningtorquedef"))

                '瞬時最大トルク(入力)(SQL : msv_m_warningtorquelow)
                If Columns.Contains("msv_m_warningtorquelow") Then _
                Motor.FWarningTorqueLow = CDbl(.Item("msv_m_warningtorquelow"))

                '最大トルク(上限)(SQL : msv_m_warningtorquehigh)
                If Columns.Contains("msv_m_warningtorquehigh") Then _
                Motor.FWarningTorqueHigh = CDbl(.Item("msv_m_warningtorquehigh"))

                '140120ペルチェ追加 
                If Columns.Contains("msv_pureexternalresistor") Then _
                Motor.FPureExternalResistor = CStr(.Item("msv_pureexternalresistor"))

                '******************************************************
            End With

            ' Reset for every row before the brushless check, so the flag depends only on which
            ' columns this query returned.
            Motor.IsBrushless = False

            ' The test is on column presence, not values, so every row of such a query is treated
            ' as brushless. From here on, msv_mswc, msv_m_geareta, t1, t8, t9, t2, t4, t5, j3, j1,
            ' time1, n1, n2, n4, n5, n7 and mbl_msgr_cd are read without Contains checks, so all
            ' of them must be in the result set or row(...) throws ArgumentException.
            If Columns.Contains("t1") Or Columns.Contains("t8") Or Columns.Contains("t9") Or Columns.Contains("t2") Then
                Motor.IsBrushless = True

                ' AndAlso keeps CInt from seeing DBNull: a null msv_mswc goes to the Else branch,
                ' the same as any value other than 1. A new cable object starts with Checked
                ' False.
                If Not IsDBNull(row("msv_mswc")) AndAlso CInt(row("msv_mswc")) = 1 Then
                    ' WithPowerCable belongs to this motor, so creating one here or clearing it
                    ' below acts on this row's motor only.
                    Motor.WithPowerCable = New TMotor.TWithPowerCable
                Else
                    ' Rows without the cable value get IsWithCable False and no cable object, so
                    ' they report no cable.
                    Motor.IsWithCable = False
                    If Not Motor.WithPowerCable Is Nothing Then
                        Motor.WithPowerCable = Nothing
                    End If
                End If

                'ギヤ効率(SQL : msv_m_geareta)
                If Not IsDBNull(row("msv_m_geareta")) Then
                    ' Each value is stored as text through CStr, so readers of Brushless must
                    ' parse it back. Add throws on a duplicate key, but each key here is added at
                    ' most once to a dictionary that is new for this motor.
                    Motor.FBrushless.Add("g2", CStr(row("msv_m_geareta")))
                End If

                '   T1為替レート(1ドル辺りの円)
                If Not IsDBNull(row("t1")) Then '140604
                    ' Keys whose value is null are left out, so readers must check ContainsKey
                    ' before reading g2, t1, t9, t2, t4, t5, j3, time1, n1, n2, n4, n5 or n7.
                    Motor.FBrushless.Add("t1", CStr(row("t1")))
                End If

                '   T8アンプ・モータ同時購入ユーザディスカウント率[0-100]
                If Not IsDBNull(row("t8")) Then
                    ' t8 and j1 get "0" instead of being left out when null, so both keys are
                    ' always present for brushless rows.
                    Motor.FBrushless.Add("t8", CStr(row("t8")))
                Else
                    'change and add 20110628　t8がnullならば0をセット
                    Motor.FBrushless.Add("t8", CStr(0))
                End If


                '   T9アンプ電源ディスカウント率[0-100]
                If Not IsDBNull(row("t9")) Then
                    Motor.FBrushless.Add("t9", CStr(row("t9")))
                End If

                '   T2為替レート(1ミル辺りの円)
                'add 20110628 t2がnullなら追加しない
                If Not IsDBNull(row("t2")) Then
                    Motor.FBrushless.Add("t2", CStr(row("t2")))
                End If
                '   T4アンパワーケーブル[0-1]
                If Not IsDBNull(row("t4")) Then
                    Motor.FBrushless.Add("t4", CStr(row("t4")))
                End If

                '   T5付加仕様費用[$]
                If Not IsDBNull(row("t5")) Then
                    Motor.FBrushless.Add("t5", CStr(row("t5")))
                End If

                ' The dictionary is new for this motor and nothing above adds t13, so this always
                ' adds t13 with the value "0".
                If Not Motor.FBrushless.ContainsKey("t13") Then 'change
                    Motor.FBrushless.Add("t13", CStr(0))
                End If

                '   J3負荷軸総合WK2(mxc_j3)[kgm2]
                If Not (IsDBNull(row("j3"))) Then
                    Motor.FBrushless.Add("j3", CStr(row("j3")))
                End If

                ' add 20110622 for null
                '   J1筐体温度上昇[dK/s]
                If Not IsDBNull(row("j1")) Then
                    Motor.FBrushless.Add("j1", CStr(row("j1")))
                Else
                    ' The zero is stored as the string "0" produced by CStr(0), the same text form
                    ' as the other values.
                    Motor.FBrushless.Add("j1", CStr(0))
                End If

                ' add 20130410
                '   TIME1一定速度運転時間[rpm]
                If Not IsDBNull(row("time1")) Then
                    Motor.FBrushless.Add("time1", CStr(row("time1")))
                End If

                '   m_mbl_geareta(波動ギヤの効率%)
                If Not IsDBNull(row("n1")) Then
                    Motor.FBrushless.Add("n1", CStr(row("n1")))
                End If

                '   aooeta(ボールねじの効率%)
                If Not IsDBNull(row("n2")) Then
                    Motor.FBrushless.Add("n2", CStr(row("n2")))
                End If

                '   aoochain(チェーンの効率%)
                If Not IsDBNull(row("n4")) Then
                    Motor.FBrushless.Add("n4", CStr(row("n4")))
                End If

                '   aooetc(その他機構効率%)
                If Not IsDBNull(row("n5")) Then
                    Motor.FBrushless.Add("n5", CStr(row("n5")))
                End If

                '   aoooptyanyu(オプション分野ごと毎のアクチュエータを返すためのキー値*[1-8])
                If Not IsDBNull(row("n7")) Then
                    Motor.FBrushless.Add("n7", CStr(row("n7")))
                End If

                '   m_mbl_msgr_cd(ギヤヘッドの減速比*)
                If Not IsDBNull(row("mbl_msgr_cd")) Then
                    Dim tmp As String()

                    ' Split on "/" expects a value such as "1/50", giving the parts "1" and "50";
                    ' a value without a slash yields one part, and tmp(1) then throws
                    ' IndexOutOfRangeException.
                    tmp = Split(CStr(row("mbl_msgr_cd")), "/")

                    ' Stores numerator divided by denominator as text: "1/50" becomes 1 / 50 =
                    ' 0.02, written as "0.02" in the current culture's number format. A
                    ' denominator of 0 gives infinity or NaN from Double division rather than an
                    ' exception.
                    Motor.FBrushless.Add("mbl_msgr_cd", CStr(CDbl(tmp(0)) / CDbl(tmp(1))))
                Else
                    ' A null ratio is stored as "1", so mbl_msgr_cd is always present for
                    ' brushless rows.
                    Motor.FBrushless.Add("mbl_msgr_cd", CStr(1))

                End If

            End If

            ' Every row produces a motor, brushless or not, and the list keeps the query's row
            ' order.
            MotorList.Add(Motor)
        Next row

        Return (MotorList)
    End Function

#Region "ケーブル付モータ"
    ''' <summary>
    ''' Holds only a Checked flag, which is False when created. Instances are reached through the
    ''' WithPowerCable property of each TMotor.
    ''' </summary>
    Public Class TWithPowerCable
        Implements IDisposable

        ''' <summary>
        ''' New cable objects start unchecked; only callers change Checked.
        ''' </summary>
        Private FChecked As Boolean = False

        Public Property Checked() As Boolean
            Get
                Return (FChecked)
            End Get
            Set(ByVal value As Boolean)
                FChecked = value
            End Set
        End Property

        Public Sub New()
            MyBase.New()

            FChecked = False

        End Sub

#Region "IDisposable Support"
        ''' <summary>
        ''' Records that Dispose has run; the class holds no resource, so this flag is the only
        ''' state that Dispose changes.
        ''' </summary>
        Private disposedValue As Boolean = False        ' 重複する呼び出しを検出するには

        ' IDisposable
        Protected Overridable Sub Dispose(ByVal disposing As Boolean)
            ' The not-yet-disposed branch is empty, so the first call and any later calls behave
            ' the same apart from setting the flag.
            If Not Me.disposedValue Then
            End If
            Me.disposedValue = True
        End Sub

        ' Visual Basic によるこのコードは、破棄可能なパターンを正しく実装できるように追加されました。
        Public Sub Dispose() Implements IDisposable.Dispose
            ' このコードを変更しないでください。上の Dispose(disposing As Boolean) に cleanup コードを記述します。
            Dispose(True)
            ' SuppressFinalize tells the runtime not to run a finalizer for this object after an
            ' explicit Dispose.
            GC.SuppressFinalize(Me)
        End Sub

#End Region

    End Class


#End Region


End Class
