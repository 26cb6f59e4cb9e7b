' Computes the torque figures for one drive step by running a formula script. TTorqueValueFormula
' loads the formula lines once from the m_drive_pattern table, and the shared FTorqueValueFormula
' caches them. SetUseSigmoidalCurve sets the shared FSigmoidalCurve. Each TTorqueValue constructor
' seeds a VBScript engine with physical constants, its inputs and those formula lines, then reads
' the resulting variables back into read-only fields. Both shared fields must therefore be set
' before any TTorqueValue is created.
Option Compare Text

Public Class TorqueValue
    ''' <summary>
    ''' TTorqueValueFormula.GetInstance fills this shared cache; the TTorqueValue constructor reads
    ''' its lines directly, so GetInstance must have run first.
    ''' </summary>
    Private Shared FTorqueValueFormula As TTorqueValueFormula
    Private Shared FSigmoidalCurve As SigmoidalCurve.TSigmoidalCurve

    ' ﾘｼﾞｪｸﾀのｼｸﾞﾓｲﾄﾞﾗﾙﾊｲﾊﾟｽｶｰﾌﾞの開式を返す (dll用)
    Public Shared Function GetModulus() As Double
        ' Reads the curve passed to SetUseSigmoidalCurve; the TTorqueValue constructor calls this
        ' to pass Modulus into its script.
        Return FSigmoidalCurve.Modulus
    End Function

    Public Shared Sub SetUseSigmoidalCurve(SigmoidalCurve As SigmoidalCurve.TSigmoidalCurve)
        FSigmoidalCurve = SigmoidalCurve
    End Sub

    Public Shared Function GetUseSigmoidalCurve() As SigmoidalCurve.TSigmoidalCurve
        Return FSigmoidalCurve
    End Function

    ''' <summary>
    ''' Holds one step's torque results; every value is fixed at construction and exposed read-only.
    ''' </summary>
    Public Class TTorqueValue
        Private FTime As Double ' 時間間隔[s]
        Private FFrequency As Double ' 駆動ﾊﾟﾀｰﾝ分割数
        Private FPreFrequency As Double
        Private FSpeed As Double
        Private FV As Double
        Private FStop As Integer
        Private FFrictionTorque As Double ' 摩擦ﾄﾙｸ
        Private FAdjustableSpeedTorque As Double
        Private FAdjustableSpeedTorqueS As Double
        Private FStartingTorque As Double
        Private FIntervalTorque As Double
        Private FIntervalTorqueS As Double
        Private FEpigeneConservation As Double ' 後成ｶｰﾌﾞ                
        Private FRotorInertia As Double
        Private FCarryValue As CarryValue.TRollingCarryValue

        ''' <summary>
        ''' Builds a script of Name=value lines: every physical constant, then V, TimeInterval,
        ''' Frequency, PreFrequency, RotorInertia, Modulus, JL, TU, TF and TH, then each formula
        ''' line. The formulas can therefore refer to all of these names. The joined text runs once,
        ''' and the F-prefixed variables it assigns are read back with Eval.
        ''' </summary>
        Public Sub New(CarryValue As CarryValue.TRollingCarryValue, RotorInertia As Double, Time As Double, PreFrequency As Double, Frequency As Double)
            Dim I As Integer
            Dim CalcScript As Utility.IVBScript
            Dim Name, Value As String
            Dim VBScriptList As New List(Of String)
            Try
                ' Constants come first, so an input line below with the same name assigns over the
                ' constant's value.
                For I = 0 To PhysicalConstant.FPhysicalConstant.Count - 1
                    Name = PhysicalConstant.FPhysicalConstant.Names(I)
                    Value = PhysicalConstant.FPhysicalConstant.Value(Name)
                    VBScriptList.Add(Name & "=" & Value)
                Next
                VBScriptList.Add("V=" & Utility.TFormater.Input.FloatToStr(CarryValue.V))
                VBScriptList.Add("TimeInterval=" & Utility.TFormater.Input.FloatToStr(Time))
                VBScriptList.Add("Frequency=" & Utility.TFormater.Input.FloatToStr(Frequency))
                VBScriptList.Add("PreFrequency=" & Utility.TFormater.Input.FloatToStr(PreFrequency))
                VBScriptList.Add("RotorInertia=" & Utility.TFormater.Input.FloatToStr(RotorInertia))
                VBScriptList.Add("Modulus=" & Utility.TFormater.Input.FloatToStr(GetModulus))
                VBScriptList.Add("JL=" & Utility.TFormater.Input.FloatToStr(CarryValue.JL))
                VBScriptList.Add("TU=" & Utility.TFormater.Input.FloatToStr(CarryValue.TU))
                VBScriptList.Add("TF=" & Utility.TFormater.Input.FloatToStr(CarryValue.TF))
                VBScriptList.Add("TH=" & Utility.TFormater.Input.FloatToStr(CarryValue.TH))
                ' Formula lines follow the inputs and keep their table order, which matters when
                ' one formula uses a variable assigned by an earlier one.
                For I = 0 To FTorqueValueFormula.IntervalTorqueFormula.Count - 1
                    VBScriptList.Add(FTorqueValueFormula.IntervalTorqueFormula(I))
                Next
                CalcScript = Utility.TVBScript.GetScript()
                ' Lines are joined with CRLF and executed as one block; the inputs are stored in
                ' fields only after this call returns.
                CalcScript.ExecuteStatement(String.Join(vbCrLf, VBScriptList))
                FV = CarryValue.V
                FTime = Time
                FFrequency = Frequency
                FPreFrequency = PreFrequency
                FRotorInertia = RotorInertia
                FCarryValue = CarryValue
                ' Each name read here must be assigned by the formula lines, and VBScript names
                ' are case-insensitive. FStop is converted to Integer, so a fractional result is
                ' rounded.
                FSpeed = CalcScript.Eval("FSpeed")
                FStop = CalcScript.Eval("FStop")
                FFrictionTorque = CalcScript.Eval("FFrictionTorque")
                FAdjustableSpeedTorque = CalcScript.Eval("FAdjustableSpeedTorque")
                FAdjustableSpeedTorqueS = CalcScript.Eval("FAdjustableSpeedTorqueS")
                FStartingTorque = CalcScript.Eval("FStartingTorque")
                FEpigeneConservation = CalcScript.Eval("FEpigeneConservation")
                FIntervalTorque = CalcScript.Eval("FIntervalTorque")
                FIntervalTorqueS = CalcScript.Eval("FIntervalTorqueS")
            Finally
                VBScriptList.Clear()
            End Try
        End Sub

        ' 時間間隔[s]
        ReadOnly Property Time As Double
            Get
                Return FTime
            End Get
        End Property
        ReadOnly Property PreFrequency As Double
            Get
                Return FPreFrequency
            End Get
        End Property
        ReadOnly Property Frequency As Double
            Get
                Return FFrequency
            End Get
        End Property
        ReadOnly Property Speed As Double
            Get
                Return FSpeed
            End Get
        End Property
        ' 運転状態
        ReadOnly Property Stop_ As Integer
            Get
                Return FStop
            End Get
        End Property
        ' ⑬摩擦ﾄﾙｸ[gfcm]
        ReadOnly Property FrictionTorque As Double
            Get
                Return FFrictionTorque
            End Get
        End Property
        ' ⑭所要ﾄﾙｸ[gfcm]
        ReadOnly Property AdjustableSpeedTorque As Double
            Get
                Return FAdjustableSpeedTorque
            End Get
        End Property
        ReadOnly Property AdjustableSpeedTorqueS As Double
            Get
                Return FAdjustableSpeedTorqueS
            End Get
        End Property
        ' ⑮始動ﾄﾙｸ[gfcm]
        ReadOnly Property StartingTorque As Double
            Get
                Return FStartingTorque
            End Get
        End Property
        ReadOnly Property IntervalTorque As Double
            Get
                Return FIntervalTorque
            End Get
        End Property
        ReadOnly Property IntervalTorqueS As Double
            Get
                Return FIntervalTorqueS
            End Get
        End Property
        ' ⑱後成ﾄﾙｸ
        ReadOnly Property EpigeneConservation As Double
            Get
                Return FEpigeneConservation
            End Get
        End Property
        ReadOnly Property V As Double
            Get
                Return FV
            End Get
        End Property
        ''' <summary>
        ''' Returns five stored values as CRLF-joined Name=value lines, in the same form the
        ''' constructor feeds its script. Here the interval torques carry the unprefixed names
        ''' IntervalTorque and IntervalTorqueS. For example, Frequency 3 produces a line beginning
        ''' Frequency= followed by 3 as the formatter writes it.
        ''' </summary>
        Public Function GetFormula() As String
            Dim VBScriptList As New List(Of String)
            Try
                VBScriptList.Add("Frequency=" & Utility.TFormater.Input.FloatToStr(FFrequency))
                VBScriptList.Add("PreFrequency=" & Utility.TFormater.Input.FloatToStr(FPreFrequency))
                VBScriptList.Add("IntervalTorque=" & Utility.TFormater.Input.FloatToStr(FIntervalTorque))
                VBScriptList.Add("IntervalTorqueS=" & Utility.TFormater.Input.FloatToStr(FIntervalTorqueS))
                VBScriptList.Add("TimeInterval=" & Utility.TFormater.Input.FloatToStr(FTime))
                Return String.Join(vbCrLf, VBScriptList)
            Finally
                VBScriptList.Clear()
            End Try
        End Function
        ReadOnly Property CarryValue As CarryValue.TRollingCarryValue
            Get
                Return FCarryValue
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Loads and holds the formula lines that every TTorqueValue runs.
    ''' </summary>
    Public Class TTorqueValueFormula
        Private FIntervalTorqueFormula As New List(Of String)
        Private FQuery As TADOQuery

        Public Sub New(Query As TADOQuery)
            FQuery = Query
            LoadFormula()
        End Sub
        ''' <summary>
        ''' Creates the cached instance on the first call only; later calls return it and ignore
        ''' their Query argument.
        ''' </summary>
        Public Shared Function GetInstance(Query As TADOQuery) As TTorqueValueFormula
            If FTorqueValueFormula Is Nothing Then
                FTorqueValueFormula = New TTorqueValueFormula(Query)
            End If
            Return FTorqueValueFormula
        End Function

        ReadOnly Property IntervalTorqueFormula As List(Of String)
            Get
                Return FIntervalTorqueFormula
            End Get
        End Property

        ''' <summary>各ﾄﾙｸ計算式取得＆分割</summary>
        Sub LoadFormula()
            Dim Source() As String
            Dim I As Integer

            'm_drive_pattern
            FQuery.DatasetClear()
            ' Clears earlier results and SQL so the shared query object can be reused for this
            ' select.
            FQuery.SqlClear()
            FQuery.SQL = "select mdp_value from m_drive_pattern where mdp_class=?"

            FQuery.SetAdapter()
            ' OleDb fills the single ? placeholder by position, so this parameter selects rows
            ' whose mdp_class is TorqueValueFormula.
            FQuery.SetParam.SelectCommand.Parameters.Add("@mdp_class", OleDb.OleDbType.VarChar).Value = "TorqueValueFormula"
            FQuery.Open()

            ' Only the first row is used, and an empty result throws here. The value is split on
            ' CRLF, so "a=1" CRLF "b=2" becomes two lines, and a trailing CRLF adds an empty line.
            Source = Split(FQuery.DataTable.Rows(0).Item("mdp_value"), vbCrLf)
            For I = 0 To Source.Length - 1
                ' Lines are appended without clearing the list, so a second call to LoadFormula
                ' adds them again.
                FIntervalTorqueFormula.Add(Source(I))
            Next
            ' The lines are already copied into the list, so the query's data can be dropped.
            FQuery.DatasetClear()
        End Sub
    End Class
End Class
