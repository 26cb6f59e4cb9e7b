' Judges a motor against a segment torque list by building a VBScript text and evaluating formula
' snippets stored in the m_drive_pattern table against it. The text is made of assignments for the
' motor's catalogue values, its carry values (JL, TF, TU, TH, V) and the torque-list totals.
' TCalcDischargeFormula loads the snippets and builds the base text. TCalcCarryValue walks the
' factor chain backward to the motor to get carry values for each on/off combination of the two
' partial external forces. TCalcDischarge.Adjudication chains these steps, stores every value and
' judgement code on the TMotor and logs each one, while TMomentaryDischargeList turns per-segment
' results into script arrays and chart text. GetInstance and both Initialize methods must run, and
' grid data must be set, before Adjudication or the external-force GetCarryValue is used; Option
' Compare Text makes string = and <> ignore case here.
Option Compare Text

''' <summary>
''' The outer class only groups the nested types and holds the three shared instances through which
''' they reach each other.
''' </summary>
Public Class CalcDischarge

    ''' <summary>
    ''' Created on first use by TCalcDischargeFormula.GetInstance; Adjudication, AdjudicationTest
    ''' and CalcStoppingAccuracy read their formula text from it, so it must exist before any of
    ''' them runs.
    ''' </summary>
    Public Shared FCalcDischargeFormula As TCalcDischargeFormula
    ''' <summary>
    ''' Set by TCalcDischarge.Initialize. TCalcDischargeFormula.InitFormula and
    ''' TCalcCarryValue.GetCarryValue write to its CarryValueLog, and GetCarryValue reads its
    ''' GridData, so it has to be created before either of them runs.
    ''' </summary>
    Public Shared FCalcDischarge As TCalcDischarge
    ''' <summary>
    ''' Set by TCalcCarryValue.Initialize, which is the only way to build that class because its
    ''' constructor is private; InitFormula gets its carry values through this instance.
    ''' </summary>
    Public Shared FCalcCarryValue As TCalcCarryValue

    ''' <summary>
    ''' Holds one torque segment's results. Numeric fields are kept as text that the Input formatter
    ''' has already written, so InitFormula can paste them straight into script assignments.
    ''' </summary>
    Public Class TMomentaryDischarge
        ''' <summary>
        ''' One-based segment number; Adjudication passes its zero-based loop index plus one,
        ''' matching the script array element the segment occupies.
        ''' </summary>
        Public N As Integer
        Public Er, Er_S As String
        Public Ec As String
        Public Em, Em_S As String
        Public E As String
        Public Time As Double
        ''' <summary>
        ''' Pn, Pm, E and Ct stay empty strings, or Nothing for Ct, until Adjudication copies them
        ''' back from the script arrays P, Pm, E and Ct after the Pn formula has run.
        ''' </summary>
        Public Pn As String
        Public Pm As String
        Public nStop As Integer    ''停止完了指令  2014-01-15
        Public Ct As String
        ''' <summary>
        ''' Er_S, Em_S and Ct are not assigned here and stay Nothing until Adjudication fills them
        ''' in its per-segment loop.
        ''' </summary>
        Public Sub New(ByVal N As Integer, ByVal Time As Double, ByVal nStop As Integer)
            Me.N = N
            Er = ""
            Ec = ""
            Em = ""
            E = ""
            Me.Time = Time
            Pn = ""
            Pm = ""
            Me.nStop = nStop ''2014-01-15
        End Sub

    End Class

    Public Class TMomentaryDischargeList

        ''' <summary>
        ''' Created once in the constructor and only cleared afterwards, so references to this list
        ''' object stay valid across runs.
        ''' </summary>
        Private FList As List(Of TMomentaryDischarge)

        Public Sub Add(ByVal MomentaryDischarge As TMomentaryDischarge)
            FList.Add(MomentaryDischarge)
        End Sub

        Public Sub Clear()
            FList.Clear()
        End Sub

        Public Function Count() As Integer
            Return FList.Count()
        End Function

        Public Sub New()
            FList = New List(Of TMomentaryDischarge)()
        End Sub

        ''' <summary>
        ''' Zero-based index; anything outside 0..Count-1 raises from the underlying List.
        ''' </summary>
        Public Function Get_(ByVal I As Integer) As TMomentaryDischarge
            Return FList(I)
        End Function

        ''=== JavaScript グラフ用 ===
        Private Function _GetChart() As String
            ' Emits nine lines per entry: zero-based index, Er, Ec, Em, E, time, Pn, nStop and Pm.
            ' Entries are joined with the same CRLF separator, so a reader must split the text
            ' into groups of nine lines; two entries give eighteen lines, and an empty list gives
            ' an empty string.
            Dim List As New List(Of String)

            Try
                Dim S As New List(Of String)
                Dim I As Integer
                Dim M As TMomentaryDischarge

                For I = 0 To FList.Count - 1
                    M = Get_(I)
                    ' Time is formatted with the Output formatter here, while the other text
                    ' fields were already written with the Input formatter. Er_S, Em_S and Ct are
                    ' not part of the chart text.
                    S = New List(Of String)({I, M.Er, M.Ec, M.Em, M.E, Utility.TFormater.Output().FloatToStr(M.Time), M.Pn, M.nStop, M.Pm}) ''2014-01-15
                    M = Get_(I)
                    List.Add(String.Join(vbCrLf, S))
                Next
                Return String.Join(vbCrLf, List)
            Finally
                ' The joined string is built before Finally runs, so clearing the working list
                ' does not change the returned text.
                List.Clear()
            End Try

        End Function

        ''瞬時回生電力計算初期式
        Public Function InitFormula() As String
            ' Builds VBScript that declares one array per quantity and fills only the inputs. E,
            ' P, Ct and Pm are declared but left for FPnFormula to fill, and Adjudication then
            ' reads them back by the same one-based index.
            Dim List As New List(Of String)

            Try
                List.Add("Count=" & FList.Count)
                ' VBScript Dim X(n) gives indices 0 to n, so sizing with Count leaves room for
                ' elements 1..Count written below. With three segments this emits Count=3 and Dim
                ' Er(3), and element 0 is never assigned.
                List.Add("Dim Er(" & FList.Count & ")")
                List.Add("Dim Er_S(" & FList.Count & ")")

                List.Add("Dim Ec(" & FList.Count & ")")

                List.Add("Dim Em(" & FList.Count & ")")
                List.Add("Dim Em_S(" & FList.Count & ")")

                List.Add("Dim t(" & FList.Count & ")")
                List.Add("Dim E(" & FList.Count & ")")
                List.Add("Dim P(" & FList.Count & ")")
                List.Add("Dim Ct(" & FList.Count & ")")

                List.Add("Dim Pm(" & FList.Count & ")")

                Dim I As Integer
                Dim M As TMomentaryDischarge
                For I = 1 To FList.Count
                    M = Get_(I - 1)
                    ' Stored strings are pasted unquoted, so they must already be numeric literals
                    ' the script can parse; Adjudication ensures this by writing them with the
                    ' Input formatter.
                    List.Add("Er(" & I & ")=" & M.Er)
                    List.Add("Er_S(" & I & ")=" & M.Er_S)

                    List.Add("Ec(" & I & ")=" & M.Ec)

                    List.Add("Em(" & I & ")=" & M.Em)
                    List.Add("Em_S(" & I & ")=" & M.Em_S)

                    ' Time is held as a Double, so it is formatted here with the Input formatter
                    ' for the script, unlike the chart text, which uses the Output formatter.
                    List.Add("t(" & I & ")=" & Utility.TFormater.Input().FloatToStr(M.Time))
                Next
                Return String.Join(vbCrLf, List)
            Finally
                List.Clear()
            End Try
        End Function

        ''===== JavaScript グラフ用 =====
        Public ReadOnly Property GetChart() As String
            Get
                ' Recomputes the chart text on every read; Adjudication reads it once, after E,
                ' Pn, Ct and Pm have been filled.
                Return _GetChart()
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Runs the judgement for one motor against a segment torque list. It owns the per-segment
    ''' results and the carry-value log, which the other classes reach through the shared
    ''' FCalcDischarge field.
    ''' </summary>
    Public Class TCalcDischarge

        Private FGridData As InputPatternGridData.TInputPatternGridData
        ''2013-02-12
        Private FCarryValueLog As List(Of String)
        ''' <summary>
        ''' InitFormula and TCalcCarryValue.GetCarryValue append to this log, but only the
        ''' external-force GetCarryValue clears it, so entries from repeated Adjudication calls
        ''' accumulate in between. Adjudication copies the joined text into Motor.FactorCalcList at
        ''' its end.
        ''' </summary>
        Public ReadOnly Property CarryValueLog As List(Of String)
            Get
                Return FCarryValueLog
            End Get
        End Property
        ''===
        ''評価式　3190追加 2013-02-26
        '----------------------------------------------------------------------------------
        Private FMomentaryDischargeList As TMomentaryDischargeList
        ''' <summary>
        ''' The same instance for the object's lifetime. Adjudication clears and refills it, so its
        ''' contents always belong to the latest run.
        ''' </summary>
        Public ReadOnly Property MomentaryDischargeList As TMomentaryDischargeList
            Get
                Return FMomentaryDischargeList
            End Get

        End Property
        '----------------------------------------------------------------------------------
        Public Property GridData As InputPatternGridData.TInputPatternGridData
            Get
                ' Reads go through GetGridData and writes through SetGridData.
                ' TCalcCarryValue.GetCarryValue reads this property through the shared instance to
                ' learn how many rows to produce.
                Return GetGridData()
            End Get
            Set(ByVal Value As InputPatternGridData.TInputPatternGridData)
                SetGridData(Value)
            End Set
        End Property

        '----------------------------------------------------------------------------------
        Public Shared Function Get_() As TCalcDischarge
            ' Returns the shared instance, which is Nothing until Initialize has been called.
            Return FCalcDischarge
        End Function

        ''' <summary>
        ''' Only the log and the result list are created here. The grid data stays Nothing until
        ''' SetGridData is called, and GetIntervalTorque depends on it.
        ''' </summary>
        Public Sub New()
            FCarryValueLog = New List(Of String)()
            FMomentaryDischargeList = New TMomentaryDischargeList()
        End Sub

        Public Function GetGridData() As InputPatternGridData.TInputPatternGridData
            Return FGridData
        End Function

        ''' <summary>
        ''' Compared with FormMain.intProductType, and also with Motor.MotorShaftID in
        ''' Adjudication's KV test.
        ''' </summary>
        Private Const BRUSHLESS As Integer = 2

        ''' <summary>
        ''' Reformats a script result by parsing it with the Output formatter and writing it with
        ''' the Input formatter, so the stored text can later be pasted back into a script. An
        ''' unassigned array element arrives as Nothing or empty text, compares equal to "" and is
        ''' returned untouched instead of being parsed.
        ''' </summary>
        Private Function FloatOrBlank(ByVal S As String) As String
            If S = "" Then Return S

            Return Utility.TFormater.Input().FloatToStr(Utility.TFormater.Output().StrToFloat(S))
        End Function

        ''' <summary>
        ''' Computes every speed, torque, inertia and regeneration value and judgement for one motor
        ''' and stores them on it. Each block executes the accumulated Formula text, then one
        ''' formula loaded from the database, and reads back a single script variable. Values later
        ''' blocks must see are appended to Formula; because the script keeps the last assignment,
        ''' an appended line such as N3= or MotorMaxTorque= overrides the one InitFormula wrote.
        ''' </summary>
        Public Sub Adjudication(ByVal Motor As TMotor, ByVal TorqueList As TTorqueList, ByVal WorkingVoltage As Double)

            ' Fixed before the per-segment loop. With an empty torque list no entries are created,
            ' and maxP and maxPm fall back to 0 further down.
            Dim Count As Integer = TorqueList.Count()
            Dim I As Integer

            ' Both lists are cleared first so that values from an earlier motor or run do not mix
            ' into this one's results or log.
            FMomentaryDischargeList.Clear()
            Motor.AdjudicationCalcList.Clear()

            Dim Ec, Em, Em_S As Double
            Dim Er, Er_S As Double

            ' Besides building the text, InitFormula writes headings to CarryValueLog and sets
            ' Motor.JL from the carry values it computes.
            Dim Formula As String = FCalcDischargeFormula.InitFormula(Motor, TorqueList)
            Formula &= vbCrLf & PhysicalConstant.FPhysicalConstant.GetFormula()
            Formula &= vbCrLf & "WorkingVoltage=" & Utility.TFormater.Input().FloatToStr(WorkingVoltage)
            ' The first log entry is the base script text as it stands at this point, before N3,
            ' N6, MotorMaxTorque and the other lines are appended.
            Motor.AdjudicationCalcList.Add(Formula)
            Dim MaxMomentaryDischargeMotor As Double ''2013-09-05
            Dim MaxMomentaryDischargeMotorM As Double ''2013-09-05
            Dim MomentaryDischarge As TMomentaryDischarge

            Dim V As Utility.IVBScript
            Dim IntValue As Integer

            ''モータ・負荷情報	
            ''	許容回生AllowableDischarge	許容回生(msv_m_allowabledischarge)
            ''	瞬時回生電力MomentaryDischarge	瞬時回生電力(msv_m_momentarydischarge)
            V = Utility.TVBScript.GetScript()
            ' The minimum and maximum speed formulas run in sequence on the same script object,
            ' after the base text.
            V.ExecuteStatement(Formula)
            V.ExecuteStatement(FCalcDischargeFormula.FMotorMinSpeedMinFormula)
            V.ExecuteStatement(FCalcDischargeFormula.FMotorMaxSpeedMaxFormula)

            Motor.MinSpeedMin = CType(V.Eval("MotorMinSpeedMin"), Double)
            Motor.MaxSpeedMax = CType(V.Eval("MotorMaxSpeedMax"), Double)

            Motor.AdjudicationCalcList.Add("最小回転数=" & Utility.TFormater.Input().FloatToStr(Motor.MinSpeedMin))
            Motor.AdjudicationCalcList.Add("回転数=" & Utility.TFormater.Input().FloatToStr(Motor.MaxSpeedMax))

            ' N3 and N6 are overwritten with the maximum speed just computed. InitFormula wrote
            ' them from the value Motor.MaxSpeedMax held before this call, so later blocks that
            ' replay Formula use this newer value.
            Formula &= vbCrLf & "N3=" & Utility.TFormater.Input().FloatToStr(Motor.MaxSpeedMax)
            Formula &= vbCrLf & "N6=" & Utility.TFormater.Input().FloatToStr(Motor.MaxSpeedMax)

            ''定格トルクはすべてのモータで考慮する。	2014-05-22
            If Motor.FunctionValue.IndexOf("GV") <> -1 Or Motor.FunctionValue.IndexOf("KV") <> -1 Or Motor.FunctionValue.IndexOf("GP") <> -1 Then
                ' Runs on the script object used for the speed limits without replaying Formula,
                ' so the N3 and N6 lines just appended take no part here. The test matches GV, KV
                ' or GP anywhere in FunctionValue.
                V.ExecuteStatement(FCalcDischargeFormula.FMotorEffectiveTorqueFormulaBrushless)
                Motor.PermissibleShaftTorque = CType(V.Eval("MotorEffectiveTorqueBrushless"), Double)
            End If

            ''＜走行トルク＊＞ ... 保持トルク以外。外力過渡（○×）急、外力過定（○○）急を含む	2014-05-22
            Motor.RunningTorqueMax = TorqueList.MotorRunningTorqueMax
            ' The segment maximum is copied to the motor but not appended to Formula. Scripts see
            ' the current value through TorqueMaxRunning, while the base text's
            ' MotorRunningTorqueMax still holds what the motor had when InitFormula ran.
            Motor.AdjudicationCalcList.Add("走行トルク=" & Utility.TFormater.Input().FloatToStr(Motor.RunningTorqueMax))

            V = Utility.TVBScript.GetScript()
            V.ExecuteStatement(Formula)
            V.ExecuteStatement(FCalcDischargeFormula.FMotorRunningTorqueMaxPercentFormula) ''2013-03-06
            ' Read from the same script object that has just run the percent formula.
            Motor.RunningTorqueMaxPercent = CType(V.Eval("MotorRunningTorqueMaxPercent"), Double) ''2014-09-09
            Motor.AdjudicationCalcList.Add("走行トルク%値=" & Utility.TFormater.Input().FloatToStr(Motor.RunningTorqueMaxPercent))

            ' T13 is computed only for the brushless product type and stored as text under the t13
            ' key of Motor.Brushless.
            If FormMain.intProductType = BRUSHLESS Then
                V.ExecuteStatement(FCalcDischargeFormula.FT13)
                Motor.Brushless("t13") = CType(V.Eval("T13"), String)
            End If

            ''＜保持トルク＊＞
            Motor.EpigeneTorqueMax = TorqueList.MotorEpigeneTorqueMax
            ' Like the running torque, the holding maximum comes from the torque list and reaches
            ' scripts through TorqueMaxEpigene, not through Formula.
            Motor.AdjudicationCalcList.Add("保持トルク=" & Utility.TFormater.Input().FloatToStr(Motor.EpigeneTorqueMax))

            V = Utility.TVBScript.GetScript()
            V.ExecuteStatement(Formula)
            V.ExecuteStatement(FCalcDischargeFormula.FMotorEpigeneTorqueMaxPercentFormula) ''2013-03-06
            Motor.EpigeneTorqueMaxPercent = CType(V.Eval("MotorEpigeneTorqueMaxPercent"), Double) ''2014-09-09
            Motor.AdjudicationCalcList.Add("保持トルク%値=" & Utility.TFormater.Input().FloatToStr(Motor.EpigeneTorqueMaxPercent))


            ''モータ・負荷情報
            '	'イナーシャ比InertiaRatio	イナーシャ比(msv_m_inertiaratio)
            V = Utility.TVBScript.GetScript()
            V.ExecuteStatement(Formula)
            V.ExecuteStatement(FCalcDischargeFormula.FMotorInertiaRatioFormula)
            ' This is the first inertia ratio. For a brushless product with a gear head it is
            ' replaced by the moment percentage in the next block.
            Motor.InertiaRatio = CType(V.Eval("MotorInertiaRatio"), Double)
            Motor.AdjudicationCalcList.Add("イナーシャ比=" & Utility.TFormater.Input().FloatToStr(Motor.InertiaRatio))

            ''''2014-03-21
            If FormMain.intProductType = BRUSHLESS AndAlso Motor.GearHead IsNot Nothing AndAlso Motor.GearHead <> "-" Then
                ' Entered only for the brushless product type with a gear head other than "-".
                ' MotorMaxSpeedMax is appended first, so the moment formulas and every later block
                ' use the computed maximum.
                V = Utility.TVBScript.GetScript()
                Formula &= vbCrLf & "MotorMaxSpeedMax=" & Utility.TFormater.Input().FloatToStr(Motor.MaxSpeedMax) ''2014-03-21追加
                V.ExecuteStatement(Formula)
                V.ExecuteStatement(FCalcDischargeFormula.FAllowableMomentMotorFormula)
                Motor.AllowableMomentMotor = CDbl(V.Eval("AllowableMomentMotor")) ''2014-03-21追加
                Motor.AdjudicationCalcList.Add("許容モーメント=" & Utility.TFormater.Input().FloatToStr(Motor.AllowableMomentMotor))

                ' Runs on the same object right after the moment formula, so the percent formula
                ' can use AllowableMomentMotor without it being appended to Formula.
                V.ExecuteStatement(FCalcDischargeFormula.FAllowableMomentPercent)
                Motor.AllowableMomentPercent = CDbl(V.Eval("AllowableMomentPercent")) ''2014-03-21追加

                ' From here on, the motor's inertia ratio holds the moment percentage.
                ' AllowableMomentPercent itself is appended to Formula only for the brushless
                ' inertia judgement further down.
                Motor.InertiaRatio = Motor.AllowableMomentPercent
            End If

            '	'最大トルク	最大トルク%値MaxTorquePercent	最大トルク%値(msv_m_maxtorquepercent)
            V = Utility.TVBScript.GetScript()
            V.ExecuteStatement(Formula)
            V.ExecuteStatement(FCalcDischargeFormula.FMotorMaxTorquePercentFormula)
            ' The first maximum torque percent. It uses the catalogue MotorMaxTorque from the base
            ' text and may be recomputed in the rated-torque block below.
            Motor.MaxTorquePercent = CType(V.Eval("MotorMaxTorquePercent"), Double)
            Motor.AdjudicationCalcList.Add("最大トルク%値=" & Utility.TFormater.Input().FloatToStr(Motor.MaxTorquePercent))

            '	'最大トルク	必要最大トルクNecessityMaxTorque	必要最大トルク(msv_m_necessitymaxtorque)
            V = Utility.TVBScript.GetScript()
            V.ExecuteStatement(Formula)
            V.ExecuteStatement(FCalcDischargeFormula.FNecessityMaxTorqueFormula)
            ' Required maximum torque, later compared by the MaxTorqueAdjudication formula.
            Motor.NecessityMaxTorque = CType(V.Eval("MotorNecessityMaxTorque"), Double)
            Motor.AdjudicationCalcList.Add("必要最大トルク=" & Utility.TFormater.Input().FloatToStr(Motor.NecessityMaxTorque))

            ''================================================================================
            '' ブラシレスのみ　サービス出力時のトルク最大にする 2013-04-02
            If (Motor.FunctionValue.IndexOf("GV") <> -1 Or _
                (Motor.FunctionValue.IndexOf("KV") <> -1 And Motor.MotorShaftID = BRUSHLESS) Or _
                Motor.FunctionValue.IndexOf("GP") <> -1) AndAlso Motor.GearHead IsNot Nothing Then ''2014-05-22

                '''定格トルク関連
                V = Utility.TVBScript.GetScript()
                ' Entered for GV or GP, or for KV only when MotorShaftID equals 2, and in all
                ' cases only when a gear head is set. The script result then replaces
                ' Motor.MaxTorque itself.
                V.ExecuteStatement(Formula)
                V.ExecuteStatement(FCalcDischargeFormula.FNecessityMaxTorqueFormulaBrushless)

                ''定格トルク
                Motor.MaxTorque = CType(V.Eval("MotorNecessityMaxTorqueBrushless"), Double)
                '2014/05/08	Formula			‐		実効トルクの判定で必要最大トルクを参照している。
                Formula &= vbCrLf & "MotorMaxTorque=" & Utility.TFormater.Input().FloatToStr(Motor.MaxTorque) & "'再計算後の値"

                ' Formula now ends with the recalculated MotorMaxTorque and a script comment, so
                ' this percent run and every later judgement use it in place of the catalogue
                ' value. The earlier MaxTorquePercent is overwritten, but its log line keeps the
                ' first value.
                V = Utility.TVBScript.GetScript()
                V.ExecuteStatement(Formula)
                V.ExecuteStatement(FCalcDischargeFormula.FMotorMaxTorquePercentFormula)
                Motor.MaxTorquePercent = CType(V.Eval("MotorMaxTorquePercent"), Double)

            End If
            '================================================================================

            ''モータ・負荷判定	トルク判定結果MaxTorqueAdjudication	必要最大トルクMotorNecessityMaxTorqueとモータ最大トルクMotorMaxTorqueの比較
            V = Utility.TVBScript.GetScript()
            V.ExecuteStatement(Formula)
            V.ExecuteStatement(FCalcDischargeFormula.FMaxTorqueFormula)
            ' Judgement codes are read as Integer. CType turns an unassigned script variable into
            ' 0 and raises on text that is not numeric.
            IntValue = CType(V.Eval("MaxTorqueAdjudication"), Integer)
            Motor.MaxTorqueAdjudication = IntValue
            Motor.AdjudicationCalcList.Add("必要最大トルク判定結果 = " & IntValue)
            '1.1.29版 '2013-02-05

            ''	＜実効トルク＊＞		実効トルクMotorNecessityEffectiveTorqueのモータ最大平均トルクMotorEffectiveTorque との比較
            ''		実効トルク判定結果EffectiveTorqueAdjudication
            V = Utility.TVBScript.GetScript()
            V.ExecuteStatement(Formula)
            V.ExecuteStatement(FCalcDischargeFormula.FMotorEffectiveTorqueFormula)
            ' Effective torque, stored as a Double and then used by the percent formula and the
            ' effective-torque judgement below.
            Motor.EffectiveTorque = CType(V.Eval("MotorEffectiveTorque"), Double)
            Motor.AdjudicationCalcList.Add("実効トルク絶対値=" & Utility.TFormater.Input().FloatToStr(Motor.EffectiveTorque))

            V = Utility.TVBScript.GetScript()
            V.ExecuteStatement(Formula)
            V.ExecuteStatement(FCalcDischargeFormula.FMotorEffectiveTorquePercentFormula)
            Motor.EffectiveTorquePercent = CType(V.Eval("MotorEffectiveTorquePercent"), Double)


            Motor.AdjudicationCalcList.Add("実効トルク%値=" & Utility.TFormater.Input().FloatToStr(Motor.EffectiveTorquePercent))

            V = Utility.TVBScript.GetScript()
            V.ExecuteStatement(Formula)
            V.ExecuteStatement(FCalcDischargeFormula.FEffectiveTorqueFormula)
            ' The judgement formula defines EffectiveTorque as its result code, which is a
            ' different value from Motor.EffectiveTorque set above.
            IntValue = CType(V.Eval("EffectiveTorque"), Integer)
            Motor.EffectiveTorqueAdjudication = IntValue
            Motor.AdjudicationCalcList.Add("実効トルク判定結果=" & IntValue)

            V = Utility.TVBScript.GetScript()
            V.ExecuteStatement(Formula)
            V.ExecuteStatement(FCalcDischargeFormula.FMinSpeedFormula)
            ' The minimum-speed judgement happens only in Adjudication; AdjudicationTest does not
            ' set MinSpeedAdjudication.
            IntValue = CType(V.Eval("MinSpeed"), Integer)
            Motor.MinSpeedAdjudication = IntValue
            Motor.AdjudicationCalcList.Add("最小回転数判定結果=" & IntValue)

            V = Utility.TVBScript.GetScript()
            V.ExecuteStatement(Formula)
            V.ExecuteStatement(FCalcDischargeFormula.FMaxSpeedFormula)
            IntValue = CType(V.Eval("MaxSpeed"), Integer)
            Motor.MaxSpeedAdjudication = IntValue
            Motor.AdjudicationCalcList.Add("最大回転数判定結果=" & IntValue)

            ''-------------------------------------------------------------------------------------
            V = Utility.TVBScript.GetScript()
            V.ExecuteStatement(Formula)
            V.ExecuteStatement(FCalcDischargeFormula.FRunningTorqueFormula)
            ' Running and holding torque judgements follow the same pattern: replay Formula, run
            ' one formula, and store an integer code.
            IntValue = CType(V.Eval("RunningTorque"), Integer)
            Motor.RunningTorqueAdjudication = IntValue
            Motor.AdjudicationCalcList.Add("走行トルク判定結果=" & IntValue)

            ''-------------------------------------------------------------------------------------
            V = Utility.TVBScript.GetScript()
            V.ExecuteStatement(Formula)
            V.ExecuteStatement(FCalcDischargeFormula.FEpigeneTorqueFormula)
            IntValue = CType(V.Eval("EpigeneTorque"), Integer)
            Motor.EpigeneTorqueAdjudication = IntValue
            Motor.AdjudicationCalcList.Add("保持トルク判定結果=" & IntValue)

            ''	＜最大回生電力＊＞		回生抵抗消費電力MotorExternalResistorCapacity
            ''		最大回生電力MotorExternalResistor との比較

            V = Utility.TVBScript.GetScript()
            ' The branch depends on Motor.IsBrushless rather than on the product type. Brushless
            ' motors are judged on the moment percentage, appended first so it overrides the one
            ' in the base text; other motors use the inertia formula. Both store their code into
            ' InertiaAdjudication.
            If Motor.IsBrushless Then ''BRUSHLESS
                Formula &= vbCrLf & "AllowableMomentPercent=" & Utility.TFormater.Input().FloatToStr(Motor.AllowableMomentPercent)
                V.ExecuteStatement(Formula)
                V.ExecuteStatement(FCalcDischargeFormula.FAllowableMomentAdjudication)
                IntValue = CType(V.Eval("AllowableMomentAdjudication"), Integer)
            Else
                V.ExecuteStatement(Formula)
                V.ExecuteStatement(FCalcDischargeFormula.FInertiaFormula)
                IntValue = CType(V.Eval("Inertia"), Integer)
            End If

            Motor.InertiaAdjudication = IntValue
            Motor.AdjudicationCalcList.Add("イナーシャ判定結果=" & IntValue)

            ''1.1.31版
            Dim EmFormula As String
            Dim TorqueValue As TorqueValue.TTorqueValue
            ' Builds one entry per segment. EmFormula starts as the segment's own assignments and
            ' grows with Er, Er_S, Ec, Em and Em_S as each is computed, so each of the three
            ' script runs sees the segment values plus everything computed before it.
            For I = 0 To Count - 1
                TorqueValue = TorqueList.Get_(I)
                EmFormula = TorqueValue.GetFormula()
                ' The entry number is one-based, matching the array elements InitFormula later
                ' declares and fills.
                MomentaryDischarge = New TMomentaryDischarge(I + 1, TorqueValue.Time, TorqueValue.Stop_)

                ' First run: the base text, then the segment text, then the Er and Er_S formulas
                ' on the same object.
                V = Utility.TVBScript.GetScript()
                V.ExecuteStatement(Formula)
                V.ExecuteStatement(EmFormula)

                '' 1．回生量算出に関する定義式群を導入する

                '' 		1.1　Erを判定式に導入する
                V.ExecuteStatement(FCalcDischargeFormula.FErFormula)

                V.ExecuteStatement(FCalcDischargeFormula.FEr_S_Formula)
                Er = CType(V.Eval("Er"), Double)
                Er_S = CType(V.Eval("Er_S"), Double)

                ' Both the stored entry and the appended assignment use the Input formatter, so
                ' the same text later goes verbatim into the array script.
                MomentaryDischarge.Er = Utility.TFormater.Input().FloatToStr(Er)
                EmFormula &= vbCrLf & "Er=" & Utility.TFormater.Input().FloatToStr(Er)
                MomentaryDischarge.Er_S = Utility.TFormater.Input().FloatToStr(Er_S)
                EmFormula &= vbCrLf & "Er_S=" & Utility.TFormater.Input().FloatToStr(Er_S)

                '' 		1.2　《（弾性回生エネルギー：Ec）》を判定式に導入する
                V = Utility.TVBScript.GetScript()
                ' The Ec run replays Formula and EmFormula, which now ends with the Er and Er_S
                ' lines.
                V.ExecuteStatement(Formula)
                V.ExecuteStatement(EmFormula)
                '' 2013-02-12 InputFormula→Formula　変更
                V.ExecuteStatement(FCalcDischargeFormula.FEcFormula)

                Ec = CType(V.Eval("Ec"), Double)
                MomentaryDischarge.Ec = Utility.TFormater.Input().FloatToStr(Ec)
                EmFormula &= vbCrLf & "Ec=" & Utility.TFormater.Input().FloatToStr(Ec)

                ''		1.3　最大回生電力《（最大実回生電力：Em）》を計算する
                V = Utility.TVBScript.GetScript()
                ' The Em run sees the Er, Er_S and Ec assignments appended so far.
                V.ExecuteStatement(Formula)
                V.ExecuteStatement(EmFormula)

                V.ExecuteStatement(FCalcDischargeFormula.FEmFormula)

                V.ExecuteStatement(FCalcDischargeFormula.FEm_S_Formula)
                Em = CType(V.Eval("Em"), Double)
                Em_S = CType(V.Eval("Em_S"), Double)

                MomentaryDischarge.Em = Utility.TFormater.Input().FloatToStr(Em)
                EmFormula &= vbCrLf & "Em=" & Utility.TFormater.Input().FloatToStr(Em)
                MomentaryDischarge.Em_S = Utility.TFormater.Input().FloatToStr(Em_S)
                EmFormula &= vbCrLf & "Em_S=" & Utility.TFormater.Input().FloatToStr(Em_S)

                ''	■	回生配分の決定
                FMomentaryDischargeList.Add(MomentaryDischarge)
            Next

            ' The distribution step runs on the array script alone, not on Formula. The values
            ' read back afterwards, namely E, P, Ct and Pm per element plus maxP and maxPm, must
            ' all come from FPnFormula itself.
            V = Utility.TVBScript.GetScript()
            V.ExecuteStatement(FMomentaryDischargeList.InitFormula())
            V.ExecuteStatement(FCalcDischargeFormula.FPnFormula)
            For I = 0 To FMomentaryDischargeList.Count() - 1
                MomentaryDischarge = FMomentaryDischargeList.Get_(I)
                MomentaryDischarge.E = FloatOrBlank(V.Eval("E(" & (I + 1) & ")"))
                MomentaryDischarge.Pn = FloatOrBlank(V.Eval("P(" & (I + 1) & ")"))
                MomentaryDischarge.Ct = FloatOrBlank(V.Eval("Ct(" & (I + 1) & ")"))
                MomentaryDischarge.Pm = FloatOrBlank(V.Eval("Pm(" & (I + 1) & ")"))
            Next

            Dim Obj As Object
            Obj = V.Eval("maxP")
            ' Only a numeric script value (Integer, Long, Single or Double variant type) is kept;
            ' anything else, such as an unassigned maxP that arrives as Nothing, becomes 0. For
            ' example, Nothing gives 0.0 and an integer 1500 gives 1500.0.
            MaxMomentaryDischargeMotor = CDbl((If(VarType(Obj) = vbInteger OrElse VarType(Obj) = vbSingle OrElse VarType(Obj) = vbDouble OrElse VarType(Obj) = vbLong, Obj, 0)))
            Obj = V.Eval("maxPm")
            MaxMomentaryDischargeMotorM = CDbl((If(VarType(Obj) = vbInteger OrElse VarType(Obj) = vbSingle OrElse VarType(Obj) = vbDouble OrElse VarType(Obj) = vbLong, Obj, 0)))

            ''「瞬時回生電力」のデータ表示グラフのデータ情報
            Motor.MomentaryDischargeList.Add(FMomentaryDischargeList.GetChart)

            ' maxP goes to AllowableDischargeMax and maxPm to MomentaryDischargeMax. Both are
            ' appended to Formula so that the two regeneration judgements below can compare them.
            Motor.AllowableDischargeMax = MaxMomentaryDischargeMotor
            Formula &= vbCrLf & "maxP=" & Utility.TFormater.Input().FloatToStr(MaxMomentaryDischargeMotor)
            Motor.AdjudicationCalcList.Add("最大回生抵抗消費電力(maxP) = " & Utility.TFormater.Input().FloatToStr(MaxMomentaryDischargeMotor))

            Motor.MomentaryDischargeMax = MaxMomentaryDischargeMotorM
            Formula &= vbCrLf & "maxPm=" & Utility.TFormater.Input().FloatToStr(MaxMomentaryDischargeMotorM)
            Motor.AdjudicationCalcList.Add("最大瞬時回生電力(maxPm) = " & Utility.TFormater.Input().FloatToStr(MaxMomentaryDischargeMotorM))


            V = Utility.TVBScript.GetScript()
            V.ExecuteStatement(Formula)
            V.ExecuteStatement(FCalcDischargeFormula.FAllowableDischargeAdjudicationFormula)
            ' The allowable-regeneration judgement sees maxP and maxPm through the lines just
            ' appended.
            IntValue = CType(V.Eval("AllowableDischargeAdjudication"), Integer)
            Motor.AllowableDischargeAdjudication = IntValue
            Motor.AdjudicationCalcList.Add("許容回生判定結果=" & IntValue)


            V = Utility.TVBScript.GetScript()
            V.ExecuteStatement(Formula)
            V.ExecuteStatement(FCalcDischargeFormula.FWarningMomentaryDischargeAdjudicationFormula)
            IntValue = CType(V.Eval("WarningMomentaryDischargeAdjudication"), Integer)
            Motor.WarningMomentaryDischargeAdjudication = IntValue
            Motor.AdjudicationCalcList.Add("瞬時回生電力判定結果=" & IntValue)

            V = Utility.TVBScript.GetScript()
            V.ExecuteStatement(Formula)
            V.ExecuteStatement(FCalcDischargeFormula.FMotorAdjudicationFormula)
            ' The overall regeneration result is read from the script variable Result, which the
            ' MotorAdjudication formula defines.
            IntValue = CType(V.Eval("Result"), Integer)
            Motor.AdjudicationResult = IntValue
            Motor.AdjudicationCalcList.Add("回生判定結果=" & IntValue)

            V = Utility.TVBScript.GetScript()
            V.ExecuteStatement(Formula)
            V.ExecuteStatement(FCalcDischargeFormula.FRegenerationResistanceLoadRateFormula)
            ' Assigned without conversion, so the motor receives whatever type the script returns,
            ' and the log line concatenates it as it is.
            Motor.RegenerationResistanceLoadRate = V.Eval("RegenerationResistanceLoadRate") '2013-08-07
            Motor.AdjudicationCalcList.Add("回生抵抗負荷率=" & Motor.RegenerationResistanceLoadRate)

            ' Set only after every step has run; an exception from any earlier script run leaves
            ' this flag as it was.
            Motor.Adjudication = True
            '2013-02-21　受け渡し出力ログ
            Motor.FactorCalcList.Add(String.Join(vbCrLf, Me.CarryValueLog))
            ' The torque list object itself is kept on the motor, so later changes to that list
            ' are visible through the motor.
            Motor.TorqueList = TorqueList '2013-08-12

        End Sub

        ''' <summary>
        ''' Same pipeline as Adjudication, with these differences. It computes no minimum speed and
        ''' no T13, and the moment block needs GV or GP with a gear head whatever the product type.
        ''' The rated-torque block only replaces Motor.MaxTorque, without appending it to Formula or
        ''' recomputing the percent, and there is no minimum-speed judgement.
        ''' </summary>
        Public Sub AdjudicationTest(ByVal Motor As TMotor, ByVal TorqueList As TTorqueList, ByVal WorkingVoltage As Double)

            Dim Count As Integer = TorqueList.Count()
            Dim I As Integer

            FMomentaryDischargeList.Clear()
            Motor.AdjudicationCalcList.Clear()

            Dim Ec, Em, Em_S As Double
            Dim Er, Er_S As Double

            Dim Formula As String = FCalcDischargeFormula.InitFormula(Motor, TorqueList)
            Formula &= vbCrLf & PhysicalConstant.FPhysicalConstant.GetFormula()
            Formula &= vbCrLf & "WorkingVoltage=" & Utility.TFormater.Input().FloatToStr(WorkingVoltage)
            Motor.AdjudicationCalcList.Add(Formula)
            Dim MaxMomentaryDischargeMotor As Double ''2013-09-05
            Dim MaxMomentaryDischargeMotorM As Double ''2013-09-05
            Dim MomentaryDischarge As TMomentaryDischarge

            Dim V As Utility.IVBScript
            Dim IntValue As Integer

            ' ''モータ・負荷情報	'許容回生AllowableDischarge	許容回生(msv_m_allowabledischarge)
            V = Utility.TVBScript.GetScript()
            V.ExecuteStatement(Formula)
            ' Only the maximum speed is evaluated here; MinSpeedMin keeps whatever value the motor
            ' already had.
            V.ExecuteStatement(FCalcDischargeFormula.FMotorMaxSpeedMaxFormula)
            Motor.MaxSpeedMax = CType(V.Eval("MotorMaxSpeedMax"), Double)
            Motor.AdjudicationCalcList.Add("回転数=" & Utility.TFormater.Input().FloatToStr(Motor.MaxSpeedMax))
            ' As in Adjudication, N3 and N6 are overridden with the newly computed maximum speed
            ' for every later replay of Formula.
            Formula &= vbCrLf & "N3=" & Utility.TFormater.Input().FloatToStr(Motor.MaxSpeedMax)

            Formula &= vbCrLf & "N6=" & Utility.TFormater.Input().FloatToStr(Motor.MaxSpeedMax)

            ''＜走行トルク＊＞ 2014-05-22

            If Motor.FunctionValue.IndexOf("GV") <> -1 Or Motor.FunctionValue.IndexOf("KV") <> -1 Or Motor.FunctionValue.IndexOf("GP") <> -1 Then
                ' Runs on the script object from the speed step, without the N3 and N6 lines just
                ' appended.
                V.ExecuteStatement(FCalcDischargeFormula.FMotorEffectiveTorqueFormulaBrushless)
                Motor.PermissibleShaftTorque = CType(V.Eval("MotorEffectiveTorqueBrushless"), Double)
            End If

            Motor.RunningTorqueMax = TorqueList.MotorRunningTorqueMax
            Motor.AdjudicationCalcList.Add("走行トルク=" & Utility.TFormater.Input().FloatToStr(Motor.RunningTorqueMax))

            V = Utility.TVBScript.GetScript()
            V.ExecuteStatement(Formula)
            V.ExecuteStatement(FCalcDischargeFormula.FMotorRunningTorqueMaxPercentFormula) ''2013-03-06
            Motor.RunningTorqueMaxPercent = CType(V.Eval("MotorRunningTorqueMaxPercent"), Double)
            Motor.AdjudicationCalcList.Add("走行トルク%値=" & Utility.TFormater.Input().FloatToStr(Motor.RunningTorqueMaxPercent))



            ''＜保持トルク＊＞

            Motor.EpigeneTorqueMax = TorqueList.MotorEpigeneTorqueMax
            Motor.AdjudicationCalcList.Add("保持トルク=" & Utility.TFormater.Input().FloatToStr(Motor.EpigeneTorqueMax))


            V = Utility.TVBScript.GetScript()
            V.ExecuteStatement(Formula)
            V.ExecuteStatement(FCalcDischargeFormula.FMotorEpigeneTorqueMaxPercentFormula) ''2013-03-06
            Motor.EpigeneTorqueMaxPercent = CType(V.Eval("MotorEpigeneTorqueMaxPercent"), Double)
            Motor.AdjudicationCalcList.Add("保持トルク%値=" & Utility.TFormater.Input().FloatToStr(Motor.EpigeneTorqueMaxPercent))

            ''モータ・負荷情報
            '	'イナーシャ比InertiaRatio	イナーシャ比(msv_m_inertiaratio)
            V = Utility.TVBScript.GetScript()
            V.ExecuteStatement(Formula)
            V.ExecuteStatement(FCalcDischargeFormula.FMotorInertiaRatioFormula)
            Motor.InertiaRatio = CType(V.Eval("MotorInertiaRatio"), Double)
            Motor.AdjudicationCalcList.Add("イナーシャ比=" & Utility.TFormater.Input().FloatToStr(Motor.InertiaRatio))


            ''''2014-03-21
            If (Motor.FunctionValue.IndexOf("GV") <> -1 Or Motor.FunctionValue.IndexOf("GP") <> -1) AndAlso Motor.GearHead IsNot Nothing Then ''2014-05-22
                ' Unlike Adjudication, this runs for any product type when FunctionValue contains
                ' GV or GP and a gear head is set; it does not look at the product type or exclude
                ' a "-" gear head.
                V = Utility.TVBScript.GetScript()
                Formula &= vbCrLf & "MotorMaxSpeedMax=" & Utility.TFormater.Input().FloatToStr(Motor.MaxSpeedMax) ''2014-03-21追加
                V.ExecuteStatement(Formula)
                V.ExecuteStatement(FCalcDischargeFormula.FAllowableMomentMotorFormula)
                Motor.AllowableMomentMotor = CDbl(V.Eval("AllowableMomentMotor")) ''2014-03-21追加
                Motor.AdjudicationCalcList.Add("許容モーメント=" & Utility.TFormater.Input().FloatToStr(Motor.AllowableMomentMotor))

                V.ExecuteStatement(FCalcDischargeFormula.FAllowableMomentPercent)
                Motor.AllowableMomentPercent = CDbl(V.Eval("AllowableMomentPercent")) ''2014-03-21追加

                ' As in Adjudication, the inertia ratio is replaced by the moment percentage
                ' whenever this block runs.
                Motor.InertiaRatio = Motor.AllowableMomentPercent
            End If

            ''最大トルク %値
            V = Utility.TVBScript.GetScript()
            V.ExecuteStatement(Formula)
            V.ExecuteStatement(FCalcDischargeFormula.FMotorMaxTorquePercentFormula)
            Motor.MaxTorquePercent = CType(V.Eval("MotorMaxTorquePercent"), Double)
            Motor.AdjudicationCalcList.Add("最大トルク%値=" & Utility.TFormater.Input().FloatToStr(Motor.MaxTorquePercent))

            '	'最大トルク	必要最大トルクNecessityMaxTorque	必要最大トルク(msv_m_necessitymaxtorque)
            V = Utility.TVBScript.GetScript()
            V.ExecuteStatement(Formula)
            V.ExecuteStatement(FCalcDischargeFormula.FNecessityMaxTorqueFormula)
            Motor.NecessityMaxTorque = CType(V.Eval("MotorNecessityMaxTorque"), Double)
            Motor.AdjudicationCalcList.Add("必要最大トルク=" & Utility.TFormater.Input().FloatToStr(Motor.NecessityMaxTorque))
            '
            '2014/05/08	Formula			‐		実効トルクの判定で必要最大トルクを参照している。
            If (Motor.FunctionValue.IndexOf("GV") <> -1 Or Motor.FunctionValue.IndexOf("GP") <> -1) AndAlso Motor.GearHead IsNot Nothing Then ''2014-05-22
                ''定格トルク
                V = Utility.TVBScript.GetScript()
                ' The recalculated MaxTorque is stored on the motor only. Formula still carries
                ' the catalogue MotorMaxTorque from InitFormula, so the judgements below run with
                ' that value.
                V.ExecuteStatement(Formula)
                V.ExecuteStatement(FCalcDischargeFormula.FNecessityMaxTorqueFormulaBrushless)
                Motor.MaxTorque = CType(V.Eval("MotorNecessityMaxTorqueBrushless"), Double)
            End If
            '
            '
            ''トルク判定結果	必要最大トルクMotorNecessityMaxTorqueとモータ最大トルクMotorMaxTorqueの比較
            V = Utility.TVBScript.GetScript()
            V.ExecuteStatement(Formula)
            V.ExecuteStatement(FCalcDischargeFormula.FMaxTorqueFormula)
            IntValue = CType(V.Eval("MaxTorqueAdjudication"), Integer)
            Motor.MaxTorqueAdjudication = IntValue
            Motor.AdjudicationCalcList.Add("必要最大トルク判定結果 = " & IntValue)

            ''実効トルクMotorNecessityEffectiveTorqueのモータ最大平均トルクMotorEffectiveTorque との比較
            V = Utility.TVBScript.GetScript()
            V.ExecuteStatement(Formula)
            V.ExecuteStatement(FCalcDischargeFormula.FMotorEffectiveTorqueFormula)
            Motor.EffectiveTorque = CType(V.Eval("MotorEffectiveTorque"), Double)
            Motor.AdjudicationCalcList.Add("実効トルク絶対値=" & Utility.TFormater.Input().FloatToStr(Motor.EffectiveTorque))

            V = Utility.TVBScript.GetScript()
            V.ExecuteStatement(Formula)
            V.ExecuteStatement(FCalcDischargeFormula.FMotorEffectiveTorquePercentFormula)
            Motor.EffectiveTorquePercent = CType(V.Eval("MotorEffectiveTorquePercent"), Double)


            Motor.AdjudicationCalcList.Add("実効トルク%値=" & Utility.TFormater.Input().FloatToStr(Motor.EffectiveTorquePercent))

            V = Utility.TVBScript.GetScript()
            V.ExecuteStatement(Formula)
            V.ExecuteStatement(FCalcDischargeFormula.FEffectiveTorqueFormula)
            IntValue = CType(V.Eval("EffectiveTorque"), Integer)
            Motor.EffectiveTorqueAdjudication = IntValue
            Motor.AdjudicationCalcList.Add("実効トルク判定結果=" & IntValue)


            ' The next judgement after the effective torque is the maximum speed;
            ' MinSpeedAdjudication is left as it was.
            V = Utility.TVBScript.GetScript()
            V.ExecuteStatement(Formula)
            V.ExecuteStatement(FCalcDischargeFormula.FMaxSpeedFormula)
            IntValue = CType(V.Eval("MaxSpeed"), Integer)
            Motor.MaxSpeedAdjudication = IntValue
            Motor.AdjudicationCalcList.Add("最大回転数判定結果=" & IntValue)

            ''-------------------------------------------------------------------------------------
            V = Utility.TVBScript.GetScript()
            V.ExecuteStatement(Formula)
            V.ExecuteStatement(FCalcDischargeFormula.FRunningTorqueFormula)
            IntValue = CType(V.Eval("RunningTorque"), Integer)
            Motor.RunningTorqueAdjudication = IntValue
            Motor.AdjudicationCalcList.Add("走行トルク判定結果=" & IntValue)

            ''-------------------------------------------------------------------------------------
            V = Utility.TVBScript.GetScript()
            V.ExecuteStatement(Formula)
            V.ExecuteStatement(FCalcDischargeFormula.FEpigeneTorqueFormula)
            IntValue = CType(V.Eval("EpigeneTorque"), Integer)
            Motor.EpigeneTorqueAdjudication = IntValue
            Motor.AdjudicationCalcList.Add("保持トルク判定結果=" & IntValue)

            ''======================================================================================
            V = Utility.TVBScript.GetScript()
            ' Chosen on Motor.IsBrushless exactly as in Adjudication, with the moment percentage
            ' appended before the brushless judgement.
            If Motor.IsBrushless Then ''BRUSHLESS
                Formula &= vbCrLf & "AllowableMomentPercent=" & Utility.TFormater.Input().FloatToStr(Motor.AllowableMomentPercent)
                V.ExecuteStatement(Formula)
                V.ExecuteStatement(FCalcDischargeFormula.FAllowableMomentAdjudication)
                IntValue = CType(V.Eval("AllowableMomentAdjudication"), Integer)
            Else
                V.ExecuteStatement(Formula)
                V.ExecuteStatement(FCalcDischargeFormula.FInertiaFormula)
                IntValue = CType(V.Eval("Inertia"), Integer)
            End If

            Motor.InertiaAdjudication = IntValue
            Motor.AdjudicationCalcList.Add("イナーシャ判定結果=" & IntValue)

            Dim EmFormula As String
            Dim TorqueValue As TorqueValue.TTorqueValue
            ' The per-segment loop matches Adjudication's: three script runs per segment, and
            ' EmFormula grows with each computed value.
            For I = 0 To Count - 1
                TorqueValue = TorqueList.Get_(I)
                EmFormula = TorqueValue.GetFormula()
                MomentaryDischarge = New TMomentaryDischarge(I + 1, TorqueValue.Time, TorqueValue.Stop_)

                V = Utility.TVBScript.GetScript()
                V.ExecuteStatement(Formula)
                V.ExecuteStatement(EmFormula)

                V.ExecuteStatement(FCalcDischargeFormula.FErFormula)

                V.ExecuteStatement(FCalcDischargeFormula.FEr_S_Formula)
                Er = CType(V.Eval("Er"), Double)
                Er_S = CType(V.Eval("Er_S"), Double)

                MomentaryDischarge.Er = Utility.TFormater.Input().FloatToStr(Er)
                EmFormula &= vbCrLf & "Er=" & Utility.TFormater.Input().FloatToStr(Er)
                MomentaryDischarge.Er_S = Utility.TFormater.Input().FloatToStr(Er_S)
                EmFormula &= vbCrLf & "Er_S=" & Utility.TFormater.Input().FloatToStr(Er_S)

                V = Utility.TVBScript.GetScript()
                V.ExecuteStatement(Formula)
                V.ExecuteStatement(EmFormula)
                '' 2013-02-12 InputFormula→Formula　変更
                V.ExecuteStatement(FCalcDischargeFormula.FEcFormula)
                Ec = CType(V.Eval("Ec"), Double)
                MomentaryDischarge.Ec = Utility.TFormater.Input().FloatToStr(Ec)
                EmFormula &= vbCrLf & "Ec=" & Utility.TFormater.Input().FloatToStr(Ec)

                V = Utility.TVBScript.GetScript()
                V.ExecuteStatement(Formula)
                V.ExecuteStatement(EmFormula)

                V.ExecuteStatement(FCalcDischargeFormula.FEmFormula)
                V.ExecuteStatement(FCalcDischargeFormula.FEm_S_Formula)
                Em = CType(V.Eval("Em"), Double)
                Em_S = CType(V.Eval("Em_S"), Double)

                MomentaryDischarge.Em = Utility.TFormater.Input().FloatToStr(Em)
                EmFormula &= vbCrLf & "Em=" & Utility.TFormater.Input().FloatToStr(Em)
                MomentaryDischarge.Em_S = Utility.TFormater.Input().FloatToStr(Em_S)
                EmFormula &= vbCrLf & "Em_S=" & Utility.TFormater.Input().FloatToStr(Em_S)

                FMomentaryDischargeList.Add(MomentaryDischarge)
            Next

            ' The array script and the read-back of E, P, Ct, Pm, maxP and maxPm work as in
            ' Adjudication.
            V = Utility.TVBScript.GetScript()
            V.ExecuteStatement(FMomentaryDischargeList.InitFormula())
            V.ExecuteStatement(FCalcDischargeFormula.FPnFormula)
            For I = 0 To FMomentaryDischargeList.Count() - 1
                MomentaryDischarge = FMomentaryDischargeList.Get_(I)
                MomentaryDischarge.E = FloatOrBlank(V.Eval("E(" & (I + 1) & ")"))
                MomentaryDischarge.Pn = FloatOrBlank(V.Eval("P(" & (I + 1) & ")"))
                MomentaryDischarge.Ct = FloatOrBlank(V.Eval("Ct(" & (I + 1) & ")"))
                MomentaryDischarge.Pm = FloatOrBlank(V.Eval("Pm(" & (I + 1) & ")"))
            Next

            Dim Obj As Object
            Obj = V.Eval("maxP")
            MaxMomentaryDischargeMotor = CDbl((If(VarType(Obj) = vbInteger OrElse VarType(Obj) = vbSingle OrElse VarType(Obj) = vbDouble OrElse VarType(Obj) = vbLong, Obj, 0)))
            Obj = V.Eval("maxPm")
            MaxMomentaryDischargeMotorM = CDbl((If(VarType(Obj) = vbInteger OrElse VarType(Obj) = vbSingle OrElse VarType(Obj) = vbDouble OrElse VarType(Obj) = vbLong, Obj, 0)))

            Motor.MomentaryDischargeList.Add(FMomentaryDischargeList.GetChart)

            Motor.AllowableDischargeMax = MaxMomentaryDischargeMotor
            Formula &= vbCrLf & "maxP=" & Utility.TFormater.Input().FloatToStr(MaxMomentaryDischargeMotor)
            Motor.AdjudicationCalcList.Add("最大回生抵抗消費電力(maxP) = " & Utility.TFormater.Input().FloatToStr(MaxMomentaryDischargeMotor))

            Motor.MomentaryDischargeMax = MaxMomentaryDischargeMotorM
            Formula &= vbCrLf & "maxPm=" & Utility.TFormater.Input().FloatToStr(MaxMomentaryDischargeMotorM)
            Motor.AdjudicationCalcList.Add("最大瞬時回生電力(maxPm) = " & Utility.TFormater.Input().FloatToStr(MaxMomentaryDischargeMotorM))


            V = Utility.TVBScript.GetScript()
            V.ExecuteStatement(Formula)
            V.ExecuteStatement(FCalcDischargeFormula.FAllowableDischargeAdjudicationFormula)
            IntValue = CType(V.Eval("AllowableDischargeAdjudication"), Integer)
            Motor.AllowableDischargeAdjudication = IntValue
            Motor.AdjudicationCalcList.Add("許容回生判定結果=" & IntValue)


            V = Utility.TVBScript.GetScript()
            V.ExecuteStatement(Formula)
            V.ExecuteStatement(FCalcDischargeFormula.FWarningMomentaryDischargeAdjudicationFormula)
            IntValue = CType(V.Eval("WarningMomentaryDischargeAdjudication"), Integer)
            Motor.WarningMomentaryDischargeAdjudication = IntValue
            Motor.AdjudicationCalcList.Add("瞬時回生電力判定結果=" & IntValue)

            V = Utility.TVBScript.GetScript()
            V.ExecuteStatement(Formula)
            V.ExecuteStatement(FCalcDischargeFormula.FMotorAdjudicationFormula)
            IntValue = CType(V.Eval("Result"), Integer)
            Motor.AdjudicationResult = IntValue
            Motor.AdjudicationCalcList.Add("回生判定結果=" & IntValue)

            V = Utility.TVBScript.GetScript()
            V.ExecuteStatement(Formula)
            V.ExecuteStatement(FCalcDischargeFormula.FRegenerationResistanceLoadRateFormula)
            Motor.RegenerationResistanceLoadRate = V.Eval("RegenerationResistanceLoadRate") '2013-08-07
            Motor.AdjudicationCalcList.Add("回生抵抗負荷率=" & Motor.RegenerationResistanceLoadRate)

            Motor.Adjudication = True
            '2013-02-21　受け渡し出力ログ
            Motor.FactorCalcList.Add(String.Join(vbCrLf, Me.CarryValueLog))
            ' The torque list reference is stored on the motor, as in Adjudication.
            Motor.TorqueList = TorqueList '2013-08-12

        End Sub

        ''' <summary>
        ''' Builds a TTorqueList from the segment torques the grid data returns for this motor's
        ''' rotor inertia. SetGridData must have been called first, and any exception from the grid
        ''' is passed on to the caller.
        ''' </summary>
        Public Function GetIntervalTorque(ByVal Motor As TMotor) As TTorqueList
            Dim GridDataList As List(Of Object)
            Dim TorqueList As New TTorqueList()

            Dim TorqueValue As TorqueValue.TTorqueValue

            Try
                GridDataList = FGridData.GetIntervalTorque(Motor.RotorInertia, Motor)
            Catch E As Exception
                ' Only the local variable is cleared before the exception is rethrown with its
                ' original stack; the caller receives no list.
                TorqueList = Nothing ''2013-06-04
                Throw
            End Try
            Dim I As Integer

            For I = 0 To GridDataList.Count - 1

                ' Every grid item must be a TTorqueValue, otherwise the cast raises.
                TorqueValue = CType(GridDataList(I), TorqueValue.TTorqueValue)

                TorqueList.Add(TorqueValue)
            Next

            ' Empties the list returned by the grid once its items have been copied into the
            ' torque list.
            GridDataList.Clear()

            ' Calc runs only when there is at least one segment. An empty list is returned without
            ' it, and both branches return the same object.
            If TorqueList.Count() > 0 Then
                TorqueList.Calc()
                Return TorqueList
            Else
                Return TorqueList
            End If
        End Function

        Public Shared Sub Initialize()
            ' Replaces any existing shared instance, discarding its log, its results and its grid
            ' data reference.
            FCalcDischarge = New CalcDischarge.TCalcDischarge()
        End Sub

        Public Sub SetGridData(ByVal GridData As InputPatternGridData.TInputPatternGridData)
            ' Stores the reference that GetIntervalTorque and TCalcCarryValue.GetCarryValue read.
            FGridData = GridData
        End Sub

    End Class

    ''' <summary>
    ''' Holds the formula snippets loaded from m_drive_pattern, one property per class name, and
    ''' builds the base script text for a motor and its torque list.
    ''' </summary>
    Public Class TCalcDischargeFormula
        ''' <summary>
        ''' Kept from construction so that LoadFormula can be called again later with the same query
        ''' object.
        ''' </summary>
        Private FQuery As TADOQuery

        '			'最小速度	最低速度MinSpeed	最低回転数(msv_m_minspeed)
        Public Property FMotorMinSpeedMinFormula As String
        Public Property FMotorMaxSpeedMaxFormula As String
        '	'最大トルク	最大トルク%値MaxTorquePercent	最大トルク%値(msv_m_maxtorquepercent)	
        Public Property FMotorRunningTorqueMaxPercentFormula As String
        Public Property FMotorEpigeneTorqueMaxPercentFormula As String
        'モータ・負荷情報	'イナーシャ比InertiaRatio	イナーシャ比(msv_m_inertiaratio)
        Public Property FMotorInertiaRatioFormula As String
        '    '最大トルク	トルク判定結果MaxTorqueAdjudication
        Public Property FMaxTorqueFormula As String
        '    '＜実効トルク＊＞	実効トルク判定EffectiveTorque判定式の判定結果
        Public Property FEffectiveTorqueFormula As String
        Public Property FMinSpeedFormula As String
        Public Property FMaxSpeedFormula As String
        '    '＜走行トルク＊＞	走行トルク判定RunningTorque判定式の判定結果
        Public Property FRunningTorqueFormula As String
        '    '＜保持トルク＊＞	保持トルク判定TorqueAdjudication判定式の判定結果
        Public Property FEpigeneTorqueFormula As String
        '    'モータ・負荷情報	'イナーシャ比InertiaRatio	イナーシャ比(msv_m_inertiaratio)
        Public Property FInertiaFormula As String
        '    '＜最大回生電力＊＞	回生抵抗消費電力MotorExternalResistorCapacity
        Public Property FRegenerationResistanceLoadRateFormula As String

        Public Property FErFormula As String
        Public Property FEr_S_Formula As String
        Public Property FEcFormula As String
        Public Property FEmFormula As String
        Public Property FEm_S_Formula As String
        Public Property FPnFormula As String

        '''回生判定　3190専用式
        Public Property FAllowableDischargeAdjudicationFormula As String

        Public Property FWarningMomentaryDischargeAdjudicationFormula As String

        Public Property FMotorAdjudicationFormula As String

        Public Property FNecessityMaxTorqueFormula As String
        Public Property FMotorEffectiveTorqueFormula As String
        Public Property FMotorEffectiveTorquePercentFormula As String
        Public Property FMotorMaxTorquePercentFormula As String

        ''' <summary>
        ''' Read by TCalcCarryValue.CalcStoppingAccuracy, which picks one of the two according to
        ''' the last factor's behavior.
        ''' </summary>
        Public Property FStraightStoppingAccuracy As String
        Public Property FRollingStoppingAccuracy As String


        Public Property SyvovioTest As String '2013-03-22
        Public Property FAllowableMomentMotorFormula As String
        Public Property FAllowableMomentPercent As String
        Public Property FAllowableMomentAdjudication As String


        ''' <summary>
        ''' FNecessityMaxTorqueFormulaBrushless and FMotorEffectiveTorqueFormulaBrushless, like the
        ''' moment formulas and FT13, are loaded only when the product type is 2.
        ''' </summary>
        Public Property FNecessityMaxTorqueFormulaBrushless As String
        Public Property FRatedMaxTorqueFormulaBrushless As String
        Public Property FMotorEffectiveTorqueFormulaBrushless As String
        Public Property FMotorRatedEffectiveTorqueFormulaBrushless As String

        Public Property FT13 As String ''2013-05-30 ブレーキ遅れを無視した停止性動を求める場合	t-t13 ＝ 0	s

        Private Const BRUSHLESS As Integer = 2

        ''' <summary>
        ''' Loads every formula immediately, so constructing the object runs one query per class and
        ''' raises if any requested class has no row.
        ''' </summary>
        Public Sub New(ByVal Query As TADOQuery)
            FQuery = Query
            LoadFormula()
        End Sub

        ''' <summary>
        ''' Runs a parameterised select on m_drive_pattern for one mdp_class and returns mdp_value
        ''' from the first row. Query state is cleared before and after, so the same query object
        ''' can be reused for the next class. With no matching row, Rows(0) raises and the exception
        ''' leaves LoadFormula; with duplicate classes, whichever row the database returns first is
        ''' used.
        ''' </summary>
        Private Function GetFormula(ByVal Query As TADOQuery, ByVal Cls As String) As String
            Dim Result As String = ""
            With Query
                .DatasetClear()
                .SQLClear()

                .SQL = "select mdp_value from m_drive_pattern where mdp_class=?"
                .SetAdapter()
                ' OleDb parameters are positional, so the name only labels the value; the value
                ' fills the single ? placeholder.
                .SetParam.SelectCommand.Parameters.Add("@mdp_class",
                                            OleDb.OleDbType.VarChar).Value = Cls
                .Open()
                .DataTable.Rows(0).EndEdit()

                ' The field is converted implicitly to String; a DBNull value raises here.
                Result = .DataTable.Rows(0)("mdp_value")

                .DataTable.Rows(0).EndEdit()

                .DatasetClear()
            End With
            Return Result
        End Function

        ''' <summary>
        ''' Creates the shared formula holder on first use. Later calls return the same object and
        ''' ignore the query passed in.
        ''' </summary>
        Public Shared Function GetInstance(ByVal Query As TADOQuery) As TCalcDischargeFormula
            If FCalcDischargeFormula Is Nothing Then
                FCalcDischargeFormula = New TCalcDischargeFormula(Query)
            End If
            Return FCalcDischargeFormula
        End Function

        ''' <summary>
        ''' Builds the base script assignments for one motor and torque list. It writes carry values
        ''' without partial external forces, motor catalogue values, torque-list aggregates and, for
        ''' the brushless product type, gear and timing constants. Lines that start with a quote are
        ''' script comments. As side effects it writes headings to CarryValueLog and sets Motor.JL.
        ''' </summary>
        Public Function InitFormula(ByVal Motor As TMotor, ByVal TorqueList As TTorqueList) As String
            Dim Result As String = ""
            Dim CarryValue As Elvira.CarryValue.TRollingCarryValue

            Dim List As New List(Of String)
            Try
                ''2013-02-12
                CalcDischarge.FCalcDischarge.CarryValueLog.Add("=======================")
                CalcDischarge.FCalcDischarge.CarryValueLog.Add("判定式に渡す受け渡し出力(区間外力なし)(外力=××)")
                CalcDischarge.FCalcDischarge.CarryValueLog.Add("モータ=" & Motor.Model)
                '2013-02-04　区間外力抜きで受け渡し出力を呼び出し
                CarryValue = CalcDischarge.FCalcCarryValue.GetCarryValue(False, False, Motor)

                ' GetCarryValue(False, False, Motor) computes the pattern with neither partial
                ' external force and loads this motor into the motor factor for that call. JL is
                ' copied to the motor before any text is built.
                Motor.JL = CarryValue.JL '2013-07-03

                List.Add("''==受け渡し出力")
                ' Numbers go through the Input formatter so that they parse as script literals.
                ' The brushless lines that concatenate Motor.Brushless entries or MaxSpeedMax
                ' directly do not use the formatter.
                List.Add("JL=" & Utility.TFormater.Input().FloatToStr(CarryValue.JL))
                List.Add("TF=" & Utility.TFormater.Input().FloatToStr(CarryValue.TF))
                List.Add("TU=" & Utility.TFormater.Input().FloatToStr(CarryValue.TU))
                List.Add("TH=" & Utility.TFormater.Input().FloatToStr(CarryValue.TH))
                List.Add("V=" & Utility.TFormater.Input().FloatToStr(CarryValue.V))

                List.Add("''==モータ情報")

                List.Add("''ロータイナーシャ(msv_s_rotorinertia)")
                List.Add("MotorRotorInertia=" & Utility.TFormater.Input().FloatToStr(Motor.RotorInertia))

                List.Add("''イナーシャ警告(msv_m_warninginertia)")
                List.Add("MotorWarningInertia=" & Utility.TFormater.Input().FloatToStr(Motor.WarningInertia))
                List.Add("''最大トルク(msv_s_maxtorque)")
                ' Adjudication may append a recalculated MotorMaxTorque later; because the script
                ' keeps the last assignment, that later line replaces this one.
                List.Add("MotorMaxTorque=" & Utility.TFormater.Input().FloatToStr(Motor.MaxTorque))
                List.Add("''定格トルク(msv_s_ratedtorque)")
                List.Add("MotorRatedTorque=" & Utility.TFormater.Input().FloatToStr(Motor.RatedTorque))
                List.Add("''2015-10-28 連続ストールトルク(msv_s_stall_torque)")
                List.Add("MotorStallTorque=" & Utility.TFormater.Input().FloatToStr(Motor.StallTorque))
                List.Add("''最高回転数(msv_s_maxspeed)")
                List.Add("MotorMaxSpeed=" & Utility.TFormater.Input().FloatToStr(Motor.MaxSpeed))
                List.Add("''最低回転数")
                List.Add("MotorMinSpeed=" & Utility.TFormater.Input().FloatToStr(Motor.MinSpeed))

                List.Add("''トリップ電圧(msv_m_tripsupply)")
                List.Add("MotorTripSupply=" & Utility.TFormater.Input().FloatToStr(Motor.TripSupply))
                List.Add("''定格電圧(mss_n_supply)")
                List.Add("MotorRatedSupply=" & Utility.TFormater.Input().FloatToStr(Motor.RatedSupply))

                List.Add("''コンデンサ容量(msv_m_capacitor)")
                List.Add("MotorCapacitor=" & Utility.TFormater.Input().FloatToStr(Motor.Capacitor))

                List.Add("''相抵抗(msv_s_phaseresistance)")
                List.Add("MotorPhaseResistance=" & Utility.TFormater.Input().FloatToStr(Motor.PhaseResistance))
                List.Add("''定格電流(msv_s_ratedcurrent)")
                List.Add("MotorRatedCurrent=" & Utility.TFormater.Input().FloatToStr(Motor.RatedCurrent))

                ''2013-04-05
                List.Add("''許容回生(msv_m_allowabledischarge)")
                List.Add("MotorAllowableDischarge=" & Utility.TFormater.Input().FloatToStr(Motor.AllowableDischarge))

                ''2013-07-10
                List.Add("''瞬時回生電力(msv_m_momentarydischarge)")
                List.Add("MotorMomentaryDischarge=" & Utility.TFormater.Input().FloatToStr(Motor.MomentaryDischarge))

                List.Add("''警告許容回生(msv_m_allowabledischarge * msv_m_warningallowabledischarge)")
                List.Add("MotorWarningAllowableDischarge=" & Utility.TFormater.Input().FloatToStr(Motor.WarningAllowableDischarge))

                List.Add("''警告瞬時回生電力(msv_m_momentarydischarge * msv_m_warningmomentarydischarge)")
                List.Add("MotorWarningMomentaryDischarge=" & Utility.TFormater.Input().FloatToStr(Motor.WarningMomentaryDischarge))

                List.Add("''警告トルク(デフォルト)最大トルク(msv_s_maxtorque * msv_m_warningtorquedef)")
                List.Add("MotorWarningTorqueDefMax=" & Utility.TFormater.Input().FloatToStr(Motor.WarningTorqueDefMax))
                List.Add("''警告トルク(高速)最大トルク(msv_s_maxtorque * msv_m_warningtorquehigh)")
                List.Add("MotorWarningTorqueHighMax=" & Utility.TFormater.Input().FloatToStr(Motor.WarningTorqueHighMax))
                List.Add("''警告トルク(低速)最大トルク(msv_s_maxtorque * msv_m_warningtorquelow)")
                List.Add("MotorWarningTorqueLowMax=" & Utility.TFormater.Input().FloatToStr(Motor.WarningTorqueLowMax))

                ''2014-06-06
                List.Add("''警告トルク(デフォルト)実効トルク(msv_s_ratedtorque * msv_m_warningtorquelow)")
                List.Add("MotorWarningTorqueDefEffective=" & Utility.TFormater.Input().FloatToStr(Motor.WarningTorqueDefEffective))
                List.Add("''警告トルク(高速)実効トルク(msv_s_ratedtorque * msv_m_warningtorquelow)")
                List.Add("MotorWarningTorqueHighEffective=" & Utility.TFormater.Input().FloatToStr(Motor.WarningTorqueHighEffective))
                List.Add("''警告トルク(低速)実効トルク(msv_s_ratedtorque * msv_m_warningtorquelow)")
                List.Add("MotorWarningTorqueLowEffective=" & Utility.TFormater.Input().FloatToStr(Motor.WarningTorqueLowEffective))


                List.Add("''定格回転数(msv_s_ratedspeed)")
                List.Add("MotorRatedSpeed=" & Utility.TFormater.Input().FloatToStr(Motor.RatedSpeed))

                List.Add("''入力軸イナーシャ(msv_gearinertia)")
                List.Add("MotorGearInertia=" & Utility.TFormater.Input().FloatToStr(Motor.GearInertia))
                List.Add("''入力軸摩擦トルク(msv_geartorque)")
                List.Add("MotorGearTorque=" & Utility.TFormater.Input().FloatToStr(Motor.GearTorque))
                List.Add("''伝達効率(msv_m_geareta)")
                List.Add("MotorGearEta=" & Utility.TFormater.Input().FloatToStr(Motor.GearEta))
                List.Add("''最大回生電力(msv_m_externalresistor)")
                List.Add("MotorExternalResistor=" & Utility.TFormater.Input().FloatToStr(Motor.ExternalResistor))
                List.Add("''回生抵抗消費電力(msv_m_externalresistorcapacity)")
                List.Add("MotorExternalResistorCapacity=" & Utility.TFormater.Input().FloatToStr(Motor.ExternalResistorCapacity))

                List.Add("''警告走行トルク")
                ' These read the motor's fields at call time. Adjudication assigns
                ' RunningTorqueMax and EpigeneTorqueMax only after this text is built, so here
                ' they hold the motor's earlier values.
                List.Add("MotorRunningTorque=" & Utility.TFormater.Input().FloatToStr(Motor.RunningTorque))
                List.Add("''走行トルク")
                List.Add("MotorRunningTorqueMax=" & Utility.TFormater.Input().FloatToStr(Motor.RunningTorqueMax))

                List.Add("''警告保持トルク")
                List.Add("MotorEpigeneTorque=" & Utility.TFormater.Input().FloatToStr(Motor.EpigeneTorque))
                List.Add("''保持トルク")
                List.Add("MotorEpigeneTorqueMax=" & Utility.TFormater.Input().FloatToStr(Motor.EpigeneTorqueMax))


                List.Add("''==区間トルク情報")
                List.Add("''必要最大トルク")
                List.Add("TorqueNecessityMaxTorque=" & Utility.TFormater.Input().FloatToStr(TorqueList.NecessityMaxTorque))
                ''2013-06-03　誤字対応
                List.Add("''必要最大トルク")
                List.Add("TorqueNecessityMaxTorqueS=" & Utility.TFormater.Input().FloatToStr(TorqueList.NecessityMaxTorqueS))


                List.Add("''合計時間")
                List.Add("TorqueTotalTime=" & Utility.TFormater.Input().FloatToStr(TorqueList.TotalTime))
                List.Add("''実効トルク")
                List.Add("TorqueEffectiveTorque=" & Utility.TFormater.Input().FloatToStr(TorqueList.EffectiveTorque))
                List.Add("''2014-05-15 最小速度")
                List.Add("TorqueMinSpeed=" & Utility.TFormater.Input().FloatToStr(TorqueList.MinSpeed))
                List.Add("''最大速度")
                List.Add("TorqueMaxSpeed=" & Utility.TFormater.Input().FloatToStr(TorqueList.MaxSpeed))
                List.Add("''2014-05-15 最小回転数")
                List.Add("TorqueMinFrequency=" & Utility.TFormater.Input().FloatToStr(TorqueList.MinFrequency))
                List.Add("''最大回転数")
                List.Add("TorqueMaxFrequency=" & Utility.TFormater.Input().FloatToStr(TorqueList.MaxFrequency))

                ''≪	「TorqueMaxRunning」	区間の最大走行トルク
                List.Add("''最大走行トルク")
                ' The current segment maxima are passed separately, taken directly from the torque
                ' list, as TorqueMaxRunning and TorqueMaxEpigene.
                List.Add("TorqueMaxRunning=" & Utility.TFormater.Input().FloatToStr(TorqueList.MotorRunningTorqueMax))

                ''≪	「TorqueMaxEpigene」	区間の最大保持トルク
                List.Add("''最大保持トルク")
                List.Add("TorqueMaxEpigene=" & Utility.TFormater.Input().FloatToStr(TorqueList.MotorEpigeneTorqueMax))

                ''2013-03-19
                If FormMain.intProductType = BRUSHLESS Then
                    ' Emitted only for the brushless product type. IsBrushless is written as the
                    ' text True or False, which the script reads as a Boolean literal.
                    List.Add("''ブラシレスかどうか")
                    List.Add("IsBrushless=" & Motor.IsBrushless)
                    List.Add("''減速比")
                    List.Add("ReducingRatioValue=" & Utility.TFormater.Input().FloatToStr(Motor.ReducingRatioValue))
                    List.Add("''J1")
                    List.Add("j1=" & Motor.Brushless("j1"))

                    ' Carries whatever moment percentage the motor holds from earlier;
                    ' Adjudication appends the current one before the brushless inertia judgement.
                    List.Add("AllowableMomentPercent=" & Utility.TFormater.Input().FloatToStr(Motor.AllowableMomentPercent))
                    Dim N0 As Double
                    Dim G1, G2 As Double
                    Dim N2, N3, N4, N5, N6, N7 As Double
                    Dim T1, T2, T4, T5, T6, T7, T8, T9, T10, T11, T12 As Double
                    N0 = 0
                    G1 = Motor.ReducingRatioValue
                    G2 = Motor.Brushless("g2")
                    N2 = Motor.Brushless("n2")
                    N3 = Motor.MaxSpeedMax
                    N4 = Motor.Brushless("n4")
                    N5 = Motor.Brushless("n5")
                    N6 = Motor.MaxSpeedMax
                    N7 = Motor.Brushless("n7")
                    T1 = Motor.Brushless("t1")
                    T2 = Motor.Brushless("t2")
                    T4 = Motor.Brushless("t4")
                    T5 = Motor.Brushless("t5")
                    T6 = 0
                    T7 = 0
                    T8 = Motor.Brushless("t8")
                    T9 = Motor.Brushless("t9")
                    T10 = 0
                    T11 = 0
                    T12 = 0
                    List.Add("''モータ軸仕様 1:キー付き、2:ストレート")
                    List.Add("MotorShaftID=" & Motor.MotorShaftID)
                    List.Add("G1=" & Utility.TFormater.Input().FloatToStr(Motor.ReducingRatioValue))
                    ' G2 is written from the motor's gear efficiency, not from the g2 entry of
                    ' Motor.Brushless.
                    List.Add("G2=" & Utility.TFormater.Input().FloatToStr(Motor.GearEta))
                    List.Add("N2=" & Motor.Brushless("n2"))
                    ' N3 and N6 both hold MaxSpeedMax as it is at call time; Adjudication appends
                    ' newer N3 and N6 values once it has recomputed that maximum.
                    List.Add("N3=" & Motor.MaxSpeedMax)
                    List.Add("N4=" & Motor.Brushless("n4"))
                    List.Add("N5=" & Motor.Brushless("n5"))
                    List.Add("N6=" & Motor.MaxSpeedMax)
                    List.Add("N7=" & Motor.Brushless("n7"))
                    List.Add("T1=" & Motor.Brushless("t1"))
                    List.Add("T2=" & Motor.Brushless("t2"))
                    List.Add("T4=" & Motor.Brushless("t4"))
                    List.Add("T5=" & Motor.Brushless("t5"))
                    ' T6 and T7 are always written as zero, as are T10 to T12 below.
                    List.Add("T6=" & Utility.TFormater.Input().FloatToStr(0))
                    List.Add("T7=" & Utility.TFormater.Input().FloatToStr(0))

                    List.Add("T8=" & Motor.Brushless("t8"))
                    List.Add("T9=" & Motor.Brushless("t9"))
                    ''------------------------------------T10,T11=計算式に出てこないため、メモリ０で定義している
                    List.Add("T10=" & Utility.TFormater.Input().FloatToStr(0))
                    List.Add("T11=" & Utility.TFormater.Input().FloatToStr(0))
                    List.Add("T12=" & Utility.TFormater.Input().FloatToStr(0))
                End If

                Result = String.Join(vbCrLf, List)
            Finally
                List.Clear()
            End Try
            Return Result
        End Function

        ''' <summary>
        ''' Fills every formula property by class name, one query each, in a fixed order. A missing
        ''' class stops the load there with an exception and leaves the later properties unset.
        ''' Calling it again reloads everything from the database.
        ''' </summary>
        Public Sub LoadFormula()

            FMotorMinSpeedMinFormula = GetFormula(FQuery, "MotorMinSpeedMin")
            FMotorMaxSpeedMaxFormula = GetFormula(FQuery, "MotorMaxSpeedMax")

            FMotorRunningTorqueMaxPercentFormula = GetFormula(FQuery, "MotorRunningTorqueMaxPercent")
            FMotorEpigeneTorqueMaxPercentFormula = GetFormula(FQuery, "MotorEpigeneTorqueMaxPercent")

            FMotorInertiaRatioFormula = GetFormula(FQuery, "MotorInertiaRatio")

            FMaxTorqueFormula = GetFormula(FQuery, "MaxTorqueAdjudication")
            FEffectiveTorqueFormula = GetFormula(FQuery, "EffectiveTorque")
            FMinSpeedFormula = GetFormula(FQuery, "MinSpeed")
            FMaxSpeedFormula = GetFormula(FQuery, "MaxSpeed")
            FRunningTorqueFormula = GetFormula(FQuery, "RunningTorque")
            FEpigeneTorqueFormula = GetFormula(FQuery, "EpigeneTorque")
            FInertiaFormula = GetFormula(FQuery, "Inertia")
            FRegenerationResistanceLoadRateFormula = GetFormula(FQuery, "RegenerationResistanceLoadRate")
            FErFormula = GetFormula(FQuery, "Er")
            FEr_S_Formula = GetFormula(FQuery, "Er_S")
            FEcFormula = GetFormula(FQuery, "Ec")
            FEmFormula = GetFormula(FQuery, "Em")
            FEm_S_Formula = GetFormula(FQuery, "Em_S")
            FPnFormula = GetFormula(FQuery, "Pn")
            '''回生判定　3190専用式
            FAllowableDischargeAdjudicationFormula = GetFormula(FQuery, "AllowableDischargeAdjudication")
            FWarningMomentaryDischargeAdjudicationFormula = GetFormula(FQuery, "WarningMomentaryDischargeAdjudication")

            FMotorAdjudicationFormula = GetFormula(FQuery, "MotorAdjudication")

            FNecessityMaxTorqueFormula = GetFormula(FQuery, "MotorNecessityMaxTorque")
            FMotorEffectiveTorqueFormula = GetFormula(FQuery, "MotorEffectiveTorque")
            FMotorEffectiveTorquePercentFormula = GetFormula(FQuery, "MotorEffectiveTorquePercent")
            FMotorMaxTorquePercentFormula = GetFormula(FQuery, "MotorMaxTorquePercent")

            FStraightStoppingAccuracy = GetFormula(FQuery, "StraightStoppingAccuracy")
            FRollingStoppingAccuracy = GetFormula(FQuery, "RollingStoppingAccuracy")

            ' Everything below is needed only for the brushless product type 2. For other types
            ' those properties keep their previous values, which are Nothing on the first load.
            If FormMain.intProductType <> 2 Then Exit Sub

            FAllowableMomentMotorFormula = GetFormula(FQuery, "AllowableMomentMotor")
            FAllowableMomentPercent = GetFormula(FQuery, "AllowableMomentPercent")
            FAllowableMomentAdjudication = GetFormula(FQuery, "AllowableMomentAdjudication")


            FNecessityMaxTorqueFormulaBrushless = GetFormula(FQuery, "MotorNecessityMaxTorqueBrushless")
            FMotorEffectiveTorqueFormulaBrushless = GetFormula(FQuery, "MotorEffectiveTorqueBrushless")

            ''2013-05-30 ブレーキ遅れを無視した停止制動を求める場合	t-t13 ＝ 0	s
            FT13 = GetFormula(FQuery, "T13")

        End Sub
    End Class

    ''' <summary>
    ''' Owns the ordered factor chain, with the motor factor at index 0, and the external-force
    ''' grids registered with it. It keeps the grids' column data in step with the chain, and it
    ''' computes carry values by walking the chain from its end back to the motor.
    ''' </summary>
    Public Class TCalcCarryValue

#Region "変数"

        ''' <summary>
        ''' GetMotorFactor treats position 0 as the motor factor, and the counting loops that start
        ''' at 1 skip it.
        ''' </summary>
        Private FFactorList As List(Of Block.TFactor)
        ''' <summary>
        ''' Grids registered through SetExternalForceGridData; UpdateFactor pushes refreshed column
        ''' data to each of them.
        ''' </summary>
        Private FExternalForceGridDataList As List(Of InputPatternGridData.TExternalForceGridData)
        ''' <summary>
        ''' Set from outside and read by the single-argument GetCarryValue to decide which pattern
        ''' applies to each grid row.
        ''' </summary>
        Private FExternalForceColDataList As List(Of Object)
        ''' <summary>
        ''' Result of the last GetCarryValue(Part0, Part1) call, which that method also returns.
        ''' </summary>
        Private FCarryValue As CarryValue.TRollingCarryValue
#End Region

#Region "外力選択"
        ''' <summary>
        ''' Private, so the only instance comes from Initialize.
        ''' </summary>
        Private Sub New()
            FFactorList = New List(Of Block.TFactor)
            FExternalForceGridDataList = New List(Of InputPatternGridData.TExternalForceGridData)
            FExternalForceColDataList = New List(Of Object)
        End Sub

        ''外力要素のみのファクタのリストを返す
        Private Function GetPartExternalForceList() As List(Of Block.TFactor)
            ' Filters the whole chain, index 0 included, down to factors that are external-force
            ' factors with Part set, keeping chain order. The result is a new list, so callers may
            ' clear it without touching the chain.
            Dim Factor As Block.TFactor
            Dim FactorList As New List(Of Block.TFactor)

            For I As Integer = 0 To FFactorList.Count() - 1
                Factor = FFactorList(I)
                If Factor.IsExternalForceFactor = True And Factor.Part = True Then

                    FactorList.Add(Factor)
                End If
            Next

            Return FactorList
        End Function

        ''モータファクタを返す
        Private Function GetMotorFactor() As Block.TMotorFactor
            Dim Motor As Block.TMotorFactor

            ' Index 0 must hold a TMotorFactor; an empty chain raises on the index, and any other
            ' factor type raises on the cast.
            Motor = CType(FFactorList(0), Block.TMotorFactor)

            Return Motor
        End Function
#End Region

        Public Shared Function Get_() As TCalcCarryValue
            Return FCalcCarryValue
        End Function

        Public Shared Sub Initialize()
            ' Replaces the shared instance with an empty chain and no registered grids.
            FCalcCarryValue = New TCalcCarryValue()
        End Sub


#Region "ファクタリスト"
        ''' <summary>
        ''' Copies the references into the existing list instead of keeping the caller's list.
        ''' Unlike AddFactor, it does not call UpdateFactor, so the grids' column data is refreshed
        ''' only by a later change to the chain.
        ''' </summary>
        Public Sub SetFactorList(ByVal List As List(Of Block.TFactor))
            FFactorList.Clear()

            For I As Integer = 0 To List.Count() - 1
                FFactorList.Add(List(I))
            Next
        End Sub
#End Region

#Region "ファクタ操作"
        ''最後のファクタの挙動を返す。
        Public Function GetLastFactorBehavior() As CarryValue.TBehavior
            ' Reads the shared instance rather than Me. With fewer than two factors, meaning only
            ' the motor factor or none, it returns tbRolling without asking any block; otherwise
            ' the last factor's block decides.
            Dim Factor As Block.TFactor
            Dim Count As Integer

            Count = CalcDischarge.FCalcCarryValue.GetFactorCount()

            ''最初のファクタは直進と判断
            If Count < 2 Then Return CarryValue.TBehavior.tbRolling

            Factor = CalcDischarge.FCalcCarryValue.GetFactor(Count - 1)
            Return Factor.Block.GetBehavior()
        End Function
        ''停止精度計算
        '2013-03-02 vb6 ClehsClcCarryValue.cls 
        Public Function CalcStoppingAccuracy(ByVal P As Double,
                      ByVal Resolution As Integer, ByVal CarryValue As CarryValue.TRollingCarryValue) As Double
            ' Seeds a script with V and B from the carry value plus the given P and Resolution. It
            ' then runs the straight or the rolling formula chosen by the last factor's behavior
            ' and returns the script variable Ps as a Double.
            Dim V As Utility.IVBScript
            V = Utility.TVBScript.GetScript()
            V.ExecuteStatement(String.Format("V = {0}", CarryValue.V))
            V.ExecuteStatement(String.Format("B = {0}", CarryValue.B))
            V.ExecuteStatement(String.Format("P = {0}", P))
            ''1.1.30版
            V.ExecuteStatement(String.Format("Resolution = {0}", Resolution))

            ' Only the straight and rolling behaviors select a formula; any other value runs
            ' neither before Ps is read.
            Select Case GetLastFactorBehavior()
                Case Elvira.CarryValue.TBehavior.tbStraight
                    V.ExecuteStatement(CalcDischarge.FCalcDischargeFormula.FStraightStoppingAccuracy)
                Case Elvira.CarryValue.TBehavior.tbRolling
                    V.ExecuteStatement(CalcDischarge.FCalcDischargeFormula.FRollingStoppingAccuracy)
            End Select

            Return CDbl(V.Eval("Ps"))
        End Function


        ''外力ファクタの数を返す
        Public Function GetExternalForceCount() As Integer
            ' Counts every external-force factor after the motor factor, whether or not Part is
            ' set; GetPartExternalForceCount counts only those with Part set.
            Dim Factor As Block.TFactor
            Dim Count As Integer

            Count = 0

            For I As Integer = 1 To FFactorList.Count() - 1
                Factor = GetFactor(I)

                If Factor.IsExternalForceFactor = True Then
                    Count += 1
                End If
            Next

            Return Count
        End Function


        ''外力要素の数を返す
        Public Function GetPartExternalForceCount() As Integer
            Dim FactorList As List(Of Block.TFactor)
            Dim Count As Integer

            ' Counts through a temporary filtered list and then clears it.
            FactorList = GetPartExternalForceList()
            Count = FactorList.Count()
            FactorList.Clear()

            Return Count
        End Function

        ''クリア
        Public Sub ClearFactorList()
            Dim Factor As Block.TFactor

            For I As Integer = 0 To FFactorList.Count() - 1
                Factor = FFactorList(I)

                Factor = Nothing
            Next

            ' With the chain emptied, UpdateFactor hands each registered grid empty column lists,
            ' since no part external-force factors remain.
            FFactorList.Clear()
            UpdateFactor()
        End Sub

        ''ファクタの数を返す
        Public Function GetFactorCount() As Integer
            Return FFactorList.Count()
        End Function

        ''鉛直方向ファクタの数を返す  2013-02-17 VB6 ClcCalcCarryValue.cls
        Public Function GetVerticalityFactorCount() As Integer
            ' Counts from index 0, so the motor factor is counted too when its Verticality is set.
            Dim Factor As Block.TFactor
            Dim Count As Integer

            Count = 0

            For I As Integer = 0 To FFactorList.Count() - 1
                Factor = FFactorList(I)
                If Factor.Verticality = True Then
                    Count += 1
                End If
            Next

            Return Count
        End Function

        ''ファクタを取得する
        Public Function GetFactor(ByVal Index As Integer) As Block.TFactor
            ' Zero-based, with the motor factor at 0; an index out of range raises.
            Return FFactorList(Index)
        End Function

        ''外力ファクタに値を設定する
        Public Sub UpdateFactor()
            '2013-03-23
            Dim ExternalForceColDataList As New ArrayList()
            ' Slots 0 and 1 collect column data for grid data types 0 and 1. Each part
            ' external-force factor adds one column to each slot, in chain order, so two such
            ' factors give two columns for both types.
            ExternalForceColDataList.Add(New List(Of InputPatternGridData.TExternalForceColData))
            ExternalForceColDataList.Add(New List(Of InputPatternGridData.TExternalForceColData))

            Try
                ''ファクタリストを作成する
                Dim FactorList As List(Of Block.TFactor)
                Dim ExternalFactor As Block.TFactor
                Dim Count As Integer

                Try
                    FactorList = GetPartExternalForceList()
                    Try
                        For I As Integer = 0 To FactorList.Count() - 1
                            ExternalFactor = FactorList(I)

                            ''2013-03-23
                            ExternalForceColDataList(0).Add(ExternalFactor.GetExternalForceColData(0))
                            ExternalForceColDataList(1).Add(ExternalFactor.GetExternalForceColData(1))
                        Next
                    Catch e As Exception
                        ' Errors while collecting columns are shown in a message box and not
                        ' rethrown; the grids are still updated with whatever columns were
                        ' collected.
                        MessageBox.Show(e.Message, "CalcDiacharge.vb: TCalcCarryValue.UpdateFactor")
                    Finally
                        FactorList = Nothing ''2013-03-27
                    End Try

                    ''外力グリッドデータ
                    Count = FExternalForceGridDataList.Count()
                    ' Each grid receives the slot matching its DataType, so DataType must be 0 or
                    ' 1; any other value raises and lands in the outer message box.
                    For I As Integer = 0 To FExternalForceGridDataList.Count() - 1

                        ''2013-03-23 
                        FExternalForceGridDataList(I).SetExternalForceColDataList(CType(ExternalForceColDataList(FExternalForceGridDataList(I).DataType), List(Of InputPatternGridData.TExternalForceColData)))
                    Next

                Catch e As Exception
                    MessageBox.Show(e.Message, "CalcDiacharge.vb: TChoiceFactorGrid.UpdateFactor")
                End Try
            Finally
                ' Clearing the two slots only drops the ArrayList's own references; the grids'
                ' state is not touched here.
                ExternalForceColDataList.Item(0) = Nothing
                ExternalForceColDataList.Item(1) = Nothing

            End Try

        End Sub

        ''ファクタの数
        Public ReadOnly Property FactorCount As Integer
            Get
                Return GetFactorCount()
            End Get
        End Property

        ''ファクタを追加する
        Public Sub AddFactor(ByVal Factor As Block.TFactor)
            ' Every change to the chain calls UpdateFactor, so the registered grids get columns
            ' for the new set of part external-force factors.
            FFactorList.Add(Factor)
            UpdateFactor()
        End Sub

        ''ファクタを挿入する
        Public Sub InsertFactor(ByVal index As Integer, ByVal factor As Block.TFactor)
            ' index follows List.Insert rules, 0 to Count, and anything else raises. Inserting at
            ' 0 moves the motor factor away from the position GetMotorFactor reads.
            FFactorList.Insert(index, factor)
            UpdateFactor()
        End Sub

        ''ファクタを削除する
        Public Function RemoveFactor(ByVal Index As Integer) As Block.TFactor
            Dim Factor As Block.TFactor
            ' Looks the factor up first and then removes it by reference; List.Remove drops the
            ' first matching reference, which is the one at Index unless the same factor appears
            ' earlier in the chain.
            Factor = FFactorList(Index)

            FFactorList.Remove(Factor)

            UpdateFactor()

            Return Factor
        End Function


        ''ファクタを削除する
        Public Function RemoveFactor(ByVal Factor As Block.TFactor) As Boolean
            Dim Index As Integer

            ' Only an index above 0 is accepted. The motor factor at 0 cannot be removed this way,
            ' and a factor not in the chain (-1) returns False without changing the list.
            ' Otherwise the factor is removed first, and True is returned only when the removed
            ' factor's ID equals the argument's.
            Index = FFactorList.IndexOf(Factor)

            If Index > 0 Then
                If RemoveFactor(Index).ID() = Factor.ID() Then
                    Return True
                End If
            End If

            Return False
        End Function

        ''ファクタのインデックスを返す
        Public Function IndexOfFactor(ByVal Factor As Block.TFactor) As Integer
            Return FFactorList.IndexOf(Factor)
        End Function

        ''最後のファクタを返す
        Public Function GetLastFactor() As Block.TFactor
            ' On an empty chain the index is -1 and the lookup raises.
            Return GetFactor(GetFactorCount() - 1)
        End Function
#End Region
#Region "外力インターフェース"

        ''外力カラムデータを設定する
        Public Sub SetExternalForceColDataList(ByVal ExternalForceColDataList As List(Of Object))
            ' Keeps the caller's list object itself, so later changes to that list are seen by
            ' GetCarryValue(Motor).
            FExternalForceColDataList = ExternalForceColDataList
        End Sub

        ''外力グリッドデータを設定する
        Public Sub SetExternalForceGridData(ByVal ExternalForceGridData As InputPatternGridData.TExternalForceGridData)
            Dim ExternalForceColDataList As List(Of InputPatternGridData.TExternalForceColData)
            Dim FactorList As List(Of Block.TFactor)
            Dim ExternalFactor As Block.TFactor

            ' A grid is registered only once; a grid already in the list is ignored and its
            ' columns are not refreshed. On first registration it receives one column per part
            ' external-force factor, taken for its own DataType.
            If FExternalForceGridDataList.IndexOf(ExternalForceGridData) = -1 Then
                ''外力グリッドデータを追加する
                FExternalForceGridDataList.Add(ExternalForceGridData)

                ExternalForceColDataList = New List(Of InputPatternGridData.TExternalForceColData)

                Try
                    FactorList = GetPartExternalForceList()

                    Try
                        ''外力ファクタリストを作成する。
                        For I As Integer = 0 To FactorList.Count() - 1
                            ExternalFactor = FactorList(I)
                            ExternalForceColDataList.Add(ExternalFactor.GetExternalForceColData(ExternalForceGridData.DataType))
                        Next
                    Finally
                        ' FactorList comes from GetPartExternalForceList, so clearing it leaves
                        ' the chain untouched.
                        FactorList.Clear()
                    End Try

                    ExternalForceGridData.SetExternalForceColDataList(ExternalForceColDataList)
                Finally
                    ExternalForceColDataList.Clear()
                End Try
            End If
        End Sub

        Public Sub SetModeratingRatio(ByVal Ratio As Double)
            Dim Motor As Block.TMotorFactor

            ' Both motor setters act on the factor at index 0 and raise if the chain is empty or
            ' that factor is not a TMotorFactor.
            Motor = GetMotorFactor()
            Motor.ModeratingRatio = Ratio
        End Sub

        ''モータに歯車をつける
        Public Sub SetMotorGear(ByVal Gear As Boolean)
            Dim Motor As Block.TMotorFactor

            Motor = GetMotorFactor()
            Motor.Gear = Gear
        End Sub

        ''ユーザファクタのイメージを更新する
        Public Sub UpdateUserFactorImage()
            Dim Factor As Block.TFactor
            Dim User As Block.TUserFactor

            ' Only TUserFactor entries are refreshed; other factor types are skipped.
            For I As Integer = 0 To FFactorList.Count() - 1
                Factor = FFactorList(I)

                If TypeOf Factor Is Block.TUserFactor Then
                    User = CType(Factor, Block.TUserFactor)
                    User.UpdateImage()
                End If
            Next
        End Sub

#End Region

        ''--受渡し出力
        ''	モータ軸負荷トルク：ShaftLoadTorqueCarry
        ''	モータ軸負荷イナーシャ：ShaftLoadInertiaCarry
        ''	トルク同値要素：DeltaTorqueCarry
        ''	イナーシャ同値要素：DeltaInteriaCarry
        Public Function GetCarryValue(ByVal Motor As TMotor) As CarryValue.TRollingCarryValueList
            ' Uses the column data stored by SetExternalForceColDataList. Before that call it is
            ' the empty list made in the constructor, and every row then gets the pattern without
            ' partial external forces.
            Dim CarryValueList As CarryValue.TRollingCarryValueList

            CarryValueList = GetCarryValue(FExternalForceColDataList, Motor)

            Return CarryValueList
        End Function

        ''-----------------------------------------------------------------------
        '瞬時回生電力計算に流用　　ＧＥＴ　CarryValue
        ' 2013-02-04 
        ''-----------------------------------------------------------------------
        Public Function GetCarryValue(ByVal Part0 As Boolean, ByVal Part1 As Boolean) As CarryValue.TRollingCarryValue
            ' Computes one carry value for a chosen on/off state of the two partial external
            ' forces. Part0 belongs to the first part external-force factor in the chain and Part1
            ' to the second. A False flag, or a factor that does not exist, leaves that factor out
            ' of the calculation; the two-slot arrays hold at most two such factors.
            Dim Factor As Block.TFactor
            Dim I As Integer
            Dim PartArray(1) As Boolean
            Dim ExternalForceFactorArray(1) As Block.TFactor
            Dim ExternalForceFactorCount As Integer


            PartArray(0) = Part0
            PartArray(1) = Part1
            ExternalForceFactorArray(0) = Nothing
            ExternalForceFactorArray(1) = Nothing

            ''外力要素を除いた初期値を設定する
            ExternalForceFactorCount = 0

            ' Collects the part external-force factors after the motor factor in forward order, so
            ' slot 0 holds the earliest one in the chain.
            For I = 1 To FFactorList.Count() - 1
                Factor = FFactorList(I)

                If Factor.IsExternalForceFactor = True And Factor.Part = True Then
                    ExternalForceFactorArray(ExternalForceFactorCount) = Factor
                    ExternalForceFactorCount += 1
                End If
            Next

            Dim CarryParamList As Dictionary(Of String, String)

            ' Starts from the default carry data and passes it backward through the chain.
            CarryParamList = Block.TFactor.GetDefaultCarryData()
            Try
                ''外力要素が一つなら完全外力要素は常に無いとみなす
                ''外力要素が二つならExternalForceCol=0は完全外力要素
                ExternalForceFactorCount = GetPartExternalForceCount() - 1

                ''計算終了時の受渡し出力情報を求める
                For I = FFactorList.Count() - 1 To 0 Step -1
                    ' Walks from the last factor to the motor factor. The counter starts at the
                    ' last slot and steps down at each part external-force factor. Example with
                    ' part factors at positions 2 and 4, Part0 True and Part1 False: at 4 the
                    ' counter is 1 and Part1 is False, so the factor is skipped; at 2 the counter
                    ' is 0 and Part0 is True, so it is applied.
                    Factor = FFactorList(I)

                    If Factor.IsExternalForceFactor = True And Factor.Part = True Then
                        If PartArray(ExternalForceFactorCount) = False Or
                            ExternalForceFactorArray(ExternalForceFactorCount) Is Nothing Then
                            ExternalForceFactorCount -= 1
                            Continue For
                        End If

                        ExternalForceFactorCount -= 1
                    End If

                    ' Each applied factor computes from the current data, and its CarryValueList
                    ' then becomes the input for the factor before it; the motor factor at index 0
                    ' is applied last.
                    Factor.CalcCarryData(CarryParamList)

                    CarryParamList.Clear()
                    For J As Integer = 0 To Factor.CarryValueList.Count() - 1
                        CarryParamList.Add(Factor.CarryValueList.Keys(J),
                                           Factor.CarryValueList.Values(J))
                    Next
                Next

                ' The data left after the motor factor is converted into a TRollingCarryValue and
                ' kept in FCarryValue.
                Me.FCarryValue = CarryValue.GetCarryValue(CarryParamList)
            Finally ''2013-03-21
                CarryParamList.Clear()
            End Try
            Return FCarryValue
        End Function


        ''' <summary>
        '''区間データを指定して受け渡し出力を取得する（フレームシート用）
        ''' </summary>
        ''' <param name="ExternalForceColDataList">外力リスト</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetCarryValue(ByVal ExternalForceColDataList As List(Of Object), ByVal Motor As TMotor) _
                As CarryValue.TRollingCarryValueList

            ' Precomputes the four carry values, one for each on/off combination of the two
            ' partial external forces, then gives each grid row the combination its column cells
            ' select. Column 0 of the external-force data drives Part0 and column 1 drives Part1.
            ' The shared log is cleared first and gains one heading per combination.
            Dim CarryValueList As New CarryValue.TRollingCarryValueList(0)
            Dim WorkCarryValueList(1, 1) As CarryValue.TRollingCarryValue
            Dim ExternalForceColDataArray() As InputPatternGridData.TExternalForceColData ''2013-06-25
            Dim GridData As InputPatternGridData.TInputPatternGridData
            Dim ExternalForceFlagArray(1) As Integer
            Dim Row As Integer
            Dim Col As Integer
            Dim I As Integer
            Dim Part0 As Boolean
            Dim Part1 As Boolean

            ExternalForceColDataArray = Nothing

            '区間別の完全外力要素を含むパターン４種類の受渡し出力を求める

            CalcDischarge.FCalcDischarge.CarryValueLog.Clear()
            ' The 2x2 table is indexed (Col, Row) with Part0 = (Col = 1) and Part1 = (Row = 1), so
            ' entry (1, 0) is the ○× pattern.
            For Col = 0 To 1
                For Row = 0 To 1
                    Part0 = Col = 1
                    Part1 = Row = 1

                    CalcDischarge.FCalcDischarge.CarryValueLog.Add("=======================")
                    If Part0 And Part1 Then
                        CalcDischarge.FCalcDischarge.CarryValueLog.Add("受け渡し出力(外力=○○)")
                    End If
                    If Part0 And Not Part1 Then
                        CalcDischarge.FCalcDischarge.CarryValueLog.Add("受け渡し出力(外力=○×)")
                    End If
                    If Not Part0 And Part1 Then
                        CalcDischarge.FCalcDischarge.CarryValueLog.Add("受け渡し出力(外力=×○)")
                    End If
                    If Not Part0 And Not Part1 Then
                        CalcDischarge.FCalcDischarge.CarryValueLog.Add("受け渡し出力(外力=××)")
                    End If
                    ' Without a motor the chain is evaluated as it stands; with one, the motor's
                    ' values are loaded into the motor factor for the duration of each call.
                    If Motor Is Nothing Then
                        WorkCarryValueList(Col, Row) = GetCarryValue(Part0, Part1)
                    Else
                        WorkCarryValueList(Col, Row) = GetCarryValue(Part0, Part1, Motor)
                    End If

                Next
            Next

            ' With an empty column list the array stays Nothing, and every row then uses entry (0,
            ' 0), the pattern with neither partial force.
            If ExternalForceColDataList.Count() > 0 Then
                ReDim Preserve ExternalForceColDataArray(ExternalForceColDataList.Count() - 1)
            End If
            For I = 0 To ExternalForceColDataList.Count() - 1
                ExternalForceColDataArray(I) = CType(ExternalForceColDataList(I), InputPatternGridData.TExternalForceColData)
            Next

            ' The row count comes from the shared TCalcDischarge's grid data, which must have been
            ' set through SetGridData.
            GridData = TCalcDischarge.Get_().GridData
            CarryValueList.Count = GridData.GetRowCount()

            For Row = 0 To CarryValueList.Count() - 1

                ExternalForceFlagArray(0) = 0
                ExternalForceFlagArray(1) = 0

                If ExternalForceColDataArray IsNot Nothing Then
                    For Col = 0 To UBound(ExternalForceColDataArray)

                        ' Cell(Row) is used as a Boolean, and a set cell in column Col turns that
                        ' column's flag to 1; the flag array has room for two columns.
                        If ExternalForceColDataArray(Col).Cell(Row) Then
                            ExternalForceFlagArray(Col) = 1
                        End If
                    Next
                End If

                ' Example: a row where only column 1's cell is set gives flags (0, 1) and takes
                ' the ×○ entry, computed with Part0 False and Part1 True.
                CarryValueList(Row) = WorkCarryValueList(ExternalForceFlagArray(0), ExternalForceFlagArray(1))
            Next

            Return CarryValueList

        End Function

        ''' <summary>
        ''' Temporarily loads the given motor into the motor factor and computes the carry value. In
        ''' Finally it resets the factor's input data and then restores the moderating ratio;
        ''' because the restore comes last, the ratio from before the call survives whatever
        ''' InitInputData leaves.
        ''' </summary>
        Public Function GetCarryValue(ByVal Part0 As Boolean, ByVal Part1 As Boolean, ByVal Motor As TMotor) As CarryValue.TRollingCarryValue
            Dim Factor As Block.TMotorFactor
            Dim ModeratingRatio As Double

            ''モータファクタに値を設定する
            Factor = GetMotorFactor()
            ModeratingRatio = Factor.ModeratingRatio

            Try
                ' 引数で渡されたMotorを設定する。
                Factor.SetMotorValue(Motor)

                ''受け渡し出力を再計算する
                Return GetCarryValue(Part0, Part1)

            Finally
                ''初期化する
                Factor.InitInputData()
                Factor.ModeratingRatio = ModeratingRatio
            End Try

        End Function


        ''制動距離計算書に受渡し出力を用いる場合
        Public Function GetStoppingAccuracyFormat(ByVal Query As TADOQuery) As String
            Dim Behavior As CarryValue.TBehavior
            Dim Message As String = ""
            Dim Cls As String = ""

            ' Picks the message class from the last factor's behavior and returns the first
            ' msg_value of the form_motor_detail messages, ordered by msg_cd. No matching row
            ' gives an empty string, and a behavior other than straight or rolling leaves the
            ' class empty.
            Behavior = CalcDischarge.FCalcCarryValue.GetLastFactorBehavior()
            Select Case Behavior
                Case CarryValue.TBehavior.tbStraight
                    Cls = "StraightStoppingAccuracyFormat"
                Case CarryValue.TBehavior.tbRolling
                    Cls = "RollingStoppingAccuracyFormat"
            End Select

            With Query
                .DatasetClear()
                .SQLClear()

                .SQL = "select msg_value from s_message where msg_class=? and msg_control=? order by msg_cd"
                .SetAdapter()
                .SetParam.SelectCommand.Parameters.Add("@msg_class", OleDb.OleDbType.VarChar).Value = "form_motor_detail"
                .SetParam.SelectCommand.Parameters.Add("@msg_control", OleDb.OleDbType.VarChar).Value = Cls

                .Open()
                ' With no rows there is nothing to read, so Message keeps its initial empty value.
                If .DataTable.Rows.Count = 0 Then
                Else
                    Message = .DataTable.Rows(0)("msg_value")
                End If

                .DatasetClear()
            End With

            Return Message
        End Function


    End Class
End Class
