' Collects per-interval torque records and derives summary figures for a whole drive pattern.
' Initialize loads four formula texts from the m_drive_pattern table into shared fields, so it
' must run once before any instance calls Calc. For each formula, Calc builds a script that
' declares 1-based arrays filled from every interval, appends the formula, runs it through
' Utility.TVBScript and reads back a named result variable. Calc also sums interval times and
' scans speeds and frequencies directly. The properties and Status report whatever the last Calc
' produced.
Option Compare Text

Public Class TTorqueList
	Implements ICloneable

	''' <summary>
	''' Items go in only through Add, so every entry is a TTorqueValue and the TryCast calls below
	''' do not return Nothing; list order decides each interval's script index.
	''' </summary>
	Private FList As New List(Of Object)
	''' <summary>
	''' The eight fields from here to FMaxFrequency are reset to zero at the start of every Calc, so
	''' a repeated Calc does not accumulate totals or carry old minimums and maximums.
	''' </summary>
	Private FNecessityMaxTorque As Double = 0d
	Private FNecessityMaxTorqueS As Double = 0d
	Private FTotalTime As Double = 0d
	Private FEffectiveTorque As Double = 0d
	Private FMinSpeed As Double = 0d
	Private FMaxSpeed As Double = 0d
	Private FMinFrequency As Double = 0d
	Private FMaxFrequency As Double = 0d
	''' <summary>
	''' Calc does not reset this field or the next; if a script fails before the assignment, the
	''' value from the previous successful Calc remains.
	''' </summary>
	Private FMotorRunningTorqueMax As Double
	Private FMotorEpigeneTorqueMax As Double
	''' <summary>
	''' MemberwiseClone is shallow, so the clone shares the same FList object, and an Add on either
	''' copy is seen by both.
	''' </summary>
	Public Function Clone() As Object Implements System.ICloneable.Clone
		Return Me.MemberwiseClone()
	End Function
	''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
	'	GetSet関数
	''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
	''**
	'@short 必要最大トルク
	Public ReadOnly Property NecessityMaxTorque() As Double
		Get
			' This and the other read-only properties return zero until Calc has run on this
			' instance.
			Return FNecessityMaxTorque
		End Get
	End Property
	''**
	'@short 必要最大トルクS字
	Public ReadOnly Property NecessityMaxTorqueS() As Double
		Get
			Return FNecessityMaxTorqueS
		End Get
	End Property
	''**
	'@short 合計時間
	Public ReadOnly Property TotalTime() As Double
		Get
			Return FTotalTime
		End Get
	End Property
	''**
	'@short 実効トルク
	Public ReadOnly Property EffectiveTorque() As Double
		Get
			Return FEffectiveTorque
		End Get
	End Property
	''**
	'@short 最低速度
	Public ReadOnly Property MinSpeed() As Double
		Get
			Return FMinSpeed
		End Get
	End Property
	''**
	'@short 最大速度
	Public ReadOnly Property MaxSpeed() As Double
		Get
			Return FMaxSpeed
		End Get
	End Property
	''**
	'@short 最小回転数
	Public ReadOnly Property MinFrequency() As Double
		Get
			Return FMinFrequency
		End Get
	End Property
	''**
	'@short 最大回転数
	Public ReadOnly Property MaxFrequency() As Double
		Get
			Return FMaxFrequency
		End Get
	End Property
	''**
	'@short 最大走行トルク
	Public ReadOnly Property MotorRunningTorqueMax As Double
		Get
			Return FMotorRunningTorqueMax
		End Get
	End Property
	''**
	'@short 最大外力トルク
	Public ReadOnly Property MotorEpigeneTorqueMax As Double
		Get
			Return FMotorEpigeneTorqueMax
		End Get
	End Property
	''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
	'	Constant関数
	''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
	Private Shared FEffectiveTorqueFormula As String
	''' <summary>
	''' These shared formula texts are shared by all instances and stay Nothing until Initialize has
	''' read them.
	''' </summary>
	Private Shared FNecessityMaxTorqueFormula As String
	Private Shared FMotorRunningTorqueMaxFormula As String
	Private Shared FMotorEpigeneTorqueMaxFormula As String
	''' <summary>
	''' Runs the same parameterized select four times with different mdp_class keys and keeps
	''' mdp_value from the first returned row. If a key has no row, Rows(0) fails; if the value is
	''' DBNull, CStr fails.
	''' </summary>
	Public Shared Sub Initialize(ByVal Query As TADOQuery)
		With Query
			''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			'実効トルク数式を求める
			''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			.DatasetClear()
			' Only the first block clears and sets the SQL; the later blocks reuse this statement
			' and only reset the dataset and adapter and bind a new parameter value.
			.SQLClear()
			.SQL = "select mdp_value from m_drive_pattern where mdp_class=?"
			.SetAdapter()
			' OleDb binds the "?" placeholder by position, so the name given to the parameter is
			' only a label.
			.SetParam.SelectCommand.Parameters.Add("@mdp_class", OleDb.OleDbType.VarChar).Value = "EffectiveTorqueFormula"
			.Open()
			FEffectiveTorqueFormula = CStr( .DataTable.Rows( 0 )("mdp_value"))
			''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			'必要最大トルクを求める
			''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			.DatasetClear()
			.SetAdapter()
			.SetParam.SelectCommand.Parameters.Add("@mdp_class", OleDb.OleDbType.VarChar).Value = "NecessityMaxTorque"
			.Open()
			FNecessityMaxTorqueFormula = CStr( .DataTable.Rows( 0 )("mdp_value"))
			''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			'最大走行トルクを求める
			''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			.DatasetClear()
			.SetAdapter()
			.SetParam.SelectCommand.Parameters.Add("@mdp_class", OleDb.OleDbType.VarChar).Value = "MotorRunningTorqueMax"
			.Open()
			FMotorRunningTorqueMaxFormula = CStr( .DataTable.Rows( 0 )("mdp_value"))
			''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			'最大外力トルクを求める
			''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			.DatasetClear()
			.SetAdapter()
			.SetParam.SelectCommand.Parameters.Add("@mdp_class", OleDb.OleDbType.VarChar).Value = "MotorEpigeneTorqueMax"
			.Open()
			' The last DatasetClear leaves the shared query's dataset empty once all four formulas
			' are held in the shared fields.
			FMotorEpigeneTorqueMaxFormula = CStr( .DataTable.Rows( 0 )("mdp_value"))
			''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			.DatasetClear()
		End With
	End Sub
	''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
	'	Normal関数
	''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
	Public Sub Add(ByVal TorqueValue As Elvira.TorqueValue.TTorqueValue)
		' No null check; the item's position in the list becomes its index minus one in every
		' generated script.
		FList.Add(TorqueValue)
	End Sub
	''' <summary>
	''' Out-of-range indexes throw from the List indexer rather than returning Nothing.
	''' </summary>
	Public Function Get_(ByVal Index As Integer) As Elvira.TorqueValue.TTorqueValue
		Dim Item As TorqueValue.TTorqueValue = TryCast(FList(Index), Elvira.TorqueValue.TTorqueValue)
		Return Item
	End Function

	''' <summary>
	''' Builds and runs four separate scripts, each from a fresh GetScript instance. Every script
	''' declares arrays with the interval count, and in VBScript Dim a(n) has elements 0 to n.
	''' Intervals fill 1 to n and element 0 stays Empty. For example, three intervals give "Dim
	''' Torque(3)" and assignments to Torque(1) through Torque(3). Each formula must assign its
	''' named result variable, or the CDbl of the Eval result fails and Calc stops with that
	''' exception.
	''' </summary>
	Public Sub Calc()
		'''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''' 
		'必要最大トルク数式を実行し結果を取得する
		''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
		FNecessityMaxTorque = 0d
		FNecessityMaxTorqueS = 0d
		FTotalTime = 0d
		FEffectiveTorque = 0d
		FMaxSpeed = 0d
		FMaxFrequency = 0d
		FMinSpeed = 0d
		FMinFrequency = 0d
		
		Dim i As Integer
		Dim j As Integer
		Dim k As Integer
		Dim l As Integer
		Dim m As Integer
		Dim n As Integer
		Dim o As Integer
		Dim p As Integer
		Dim q As Integer
		Dim TorqueValue As TorqueValue.TTorqueValue
		Dim Script As Utility.IVBScript
		Dim Expression As New List(Of String)
		Try
			'配列件数を定義する
			Expression.Add( Utility.TFormater.Input.Format("Dim Torque({0})", FList.Count) )
			Expression.Add( Utility.TFormater.Input.Format("Dim TorqueS({0})", FList.Count) )
			For i = 0 To FList.Count - 1 Step 1
				TorqueValue = TryCast(FList.Item(i), Elvira.TorqueValue.TTorqueValue)
				' Every number becomes script source text through FloatToStr, so the formula sees
				' exactly the literal this formatter writes.
				Expression.Add( String.Format("Torque({0}) = {1}", i + 1, Utility.TFormater.Input.FloatToStr(TorqueValue.IntervalTorque)) )
				Expression.Add( String.Format("TorqueS({0}) = {1}", i + 1, Utility.TFormater.Input.FloatToStr(TorqueValue.IntervalTorqueS)) )
			Next
			' The formula goes last so it runs after all array assignments; the joined script must
			' set both NecessityMaxTorque and NecessityMaxTorqueS.
			Expression.Add( FNecessityMaxTorqueFormula )
			Script = Utility.TVBScript.GetScript()
			' The lines are joined with CRLF and executed as one block of statements, so the Dim
			' lines and the formula share one script scope.
			Script.ExecuteStatement( String.Join(vbCrLf, Expression) )
			FNecessityMaxTorque = CDbl(Script.Eval("NecessityMaxTorque"))
			FNecessityMaxTorqueS = CDbl(Script.Eval("NecessityMaxTorqueS"))
		Finally
			' The list is emptied here and then replaced with a new list before the next script is
			' built.
			Expression.Clear()
		End Try
		'''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''' 
		'合計時間を定義する
		''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
		For j = 0 To FList.Count - 1 Step 1
			TorqueValue = TryCast(FList.Item(j), Elvira.TorqueValue.TTorqueValue)
			FTotalTime = FTotalTime + TorqueValue.Time
		Next
		''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''' 
		'	実効トルク計算式を実行して実行結果を取得する
		''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
		If FEffectiveTorqueFormula = "" Then
			Throw New Exception("Not initialized TorqueList.")
		End If
		Expression = New List(Of String)
		Try
			'配列件数を定義する
			Expression.Add( "Dim IntervalTorque(" & FList.Count & ")" )
			Expression.Add( "Dim IntervalTorqueS(" & FList.Count & ")" )
			Expression.Add( "Dim IntervalTime(" & FList.Count & ")" )
			For k = 0 To FList.Count - 1 Step 1
				TorqueValue = TryCast(FList.Item(k), Elvira.TorqueValue.TTorqueValue)
				Expression.Add( String.Format("IntervalTorque({0})={1}", k + 1, Utility.TFormater.Input.FloatToStr(TorqueValue.IntervalTorque) ) )
				Expression.Add( String.Format("IntervalTorqueS({0})={1}", k + 1, Utility.TFormater.Input.FloatToStr(TorqueValue.IntervalTorqueS) ) )
				Expression.Add( String.Format("IntervalTime({0})={1}", k + 1, Utility.TFormater.Input.FloatToStr(TorqueValue.Time) ) )
			Next
			Expression.Add( FEffectiveTorqueFormula )
			Script = Utility.TVBScript.GetScript()
			Script.ExecuteStatement( String.Join(vbCrLf, Expression) )
			FEffectiveTorque = CDbl(Script.Eval("EffectiveTorque"))
		Finally
			Expression.Clear()
		End Try
		'''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''' 
		'	最大走行トルクを反映する
		''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
		Expression = New List(Of String)
		Try
			' Sixteen arrays are declared here. The CarryValue fields JL, TF, TU, TH and V appear
			' under their own names, and each interval's Time appears as TimeInterval.
			Expression.Add( Utility.TFormater.Input.Format("Dim JL({0})" , FList.Count) )
			Expression.Add( Utility.TFormater.Input.Format("Dim TF({0})", FList.Count) )
			Expression.Add( Utility.TFormater.Input.Format("Dim TU({0})", FList.Count) )
			Expression.Add( Utility.TFormater.Input.Format("Dim TH({0})", FList.Count) )
			Expression.Add( Utility.TFormater.Input.Format("Dim V({0})", FList.Count) )
			Expression.Add( Utility.TFormater.Input.Format("Dim TimeInterval({0})", FList.Count) )
			Expression.Add( Utility.TFormater.Input.Format("Dim PreFrequency({0})", FList.Count) )
			Expression.Add( Utility.TFormater.Input.Format("Dim Frequency({0})", FList.Count) )
			Expression.Add( Utility.TFormater.Input.Format("Dim Speed({0})", FList.Count) )
			Expression.Add( Utility.TFormater.Input.Format("Dim FrictionTorque({0})", FList.Count) )
			Expression.Add( Utility.TFormater.Input.Format("Dim AdjustableSpeedTorque({0})", FList.Count) )
			Expression.Add( Utility.TFormater.Input.Format("Dim AdjustableSpeedTorqueS({0})", FList.Count) )
			Expression.Add( Utility.TFormater.Input.Format("Dim StartingTorque({0})", FList.Count) )
			Expression.Add( Utility.TFormater.Input.Format("Dim EpigeneConservation({0})", FList.Count) )
			Expression.Add( Utility.TFormater.Input.Format("Dim IntervalTorque({0})", FList.Count) )
			Expression.Add( Utility.TFormater.Input.Format("Dim IntervalTorqueS({0})", FList.Count) )
			For l = 0 To FList.Count - 1 Step 1
				TorqueValue = TryCast(FList.Item(l), Elvira.TorqueValue.TTorqueValue)
				Expression.Add( String.Format("JL({0}) = {1}" , l + 1, Utility.TFormater.Input.FloatToStr(TorqueValue.CarryValue.JL)) )
				Expression.Add( String.Format("TF({0}) = {1}", l + 1, Utility.TFormater.Input.FloatToStr(TorqueValue.CarryValue.TF)) )
				Expression.Add( String.Format("TU({0}) = {1}", l + 1, Utility.TFormater.Input.FloatToStr(TorqueValue.CarryValue.TU)) )
				Expression.Add( String.Format("TH({0}) = {1}", l + 1, Utility.TFormater.Input.FloatToStr(TorqueValue.CarryValue.TH)) )
				Expression.Add( String.Format("V({0}) = {1}", l + 1, Utility.TFormater.Input.FloatToStr(TorqueValue.CarryValue.V)) )
				Expression.Add( String.Format("TimeInterval({0}) = {1}", l + 1, Utility.TFormater.Input.FloatToStr(TorqueValue.Time)) )
				Expression.Add( String.Format("PreFrequency({0}) = {1}", l + 1, Utility.TFormater.Input.FloatToStr(TorqueValue.PreFrequency)) )
				Expression.Add( String.Format("Frequency({0}) = {1}", l + 1, Utility.TFormater.Input.FloatToStr(TorqueValue.Frequency)) )
				Expression.Add( String.Format("Speed({0}) = {1}", l + 1, Utility.TFormater.Input.FloatToStr(TorqueValue.Speed)) )
				Expression.Add( String.Format("FrictionTorque({0}) = {1}", l + 1, Utility.TFormater.Input.FloatToStr(TorqueValue.FrictionTorque)) )
				Expression.Add( String.Format("AdjustableSpeedTorque({0}) = {1}", l + 1, Utility.TFormater.Input.FloatToStr(TorqueValue.AdjustableSpeedTorque)) )
				Expression.Add( String.Format("AdjustableSpeedTorqueS({0}) = {1}", l + 1, Utility.TFormater.Input.FloatToStr(TorqueValue.AdjustableSpeedTorqueS)) )
				Expression.Add( String.Format("StartingTorque({0}) = {1}", l + 1, Utility.TFormater.Input.FloatToStr(TorqueValue.StartingTorque)) )
				Expression.Add( String.Format("EpigeneConservation({0}) = {1}", l + 1, Utility.TFormater.Input.FloatToStr(TorqueValue.EpigeneConservation)) )
				Expression.Add( String.Format("IntervalTorque({0}) = {1}", l + 1, Utility.TFormater.Input.FloatToStr(TorqueValue.IntervalTorque)) )
				Expression.Add( String.Format("IntervalTorqueS({0}) = {1}", l + 1, Utility.TFormater.Input.FloatToStr(TorqueValue.IntervalTorqueS)) )
			Next
			' The running torque formula sees all sixteen arrays and must assign
			' MotorRunningTorqueMax.
			Expression.Add( FMotorRunningTorqueMaxFormula )
			Script = Utility.TVBScript.GetScript()
			Script.ExecuteStatement( String.Join(vbCrLf, Expression) )
			FMotorRunningTorqueMax = CDbl(Script.Eval("MotorRunningTorqueMax"))
		Finally
			Expression.Clear()
		End Try
		''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
		'	最大外力トルクを反映する
		'''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
		Expression = New List(Of String)
		Try
			' This input block matches the previous one line for line, and only the appended
			' formula and the variable read back differ; a formula that relies on an array needs
			' it declared in its own block.
			Expression.Add( Utility.TFormater.Input.Format("Dim JL({0})" , FList.Count) )
			Expression.Add( Utility.TFormater.Input.Format("Dim TF({0})", FList.Count) )
			Expression.Add( Utility.TFormater.Input.Format("Dim TU({0})", FList.Count) )
			Expression.Add( Utility.TFormater.Input.Format("Dim TH({0})", FList.Count) )
			Expression.Add( Utility.TFormater.Input.Format("Dim V({0})", FList.Count) )
			Expression.Add( Utility.TFormater.Input.Format("Dim TimeInterval({0})", FList.Count) )
			Expression.Add( Utility.TFormater.Input.Format("Dim PreFrequency({0})", FList.Count) )
			Expression.Add( Utility.TFormater.Input.Format("Dim Frequency({0})", FList.Count) )
			Expression.Add( Utility.TFormater.Input.Format("Dim Speed({0})", FList.Count) )
			Expression.Add( Utility.TFormater.Input.Format("Dim FrictionTorque({0})", FList.Count) )
			Expression.Add( Utility.TFormater.Input.Format("Dim AdjustableSpeedTorque({0})", FList.Count) )
			Expression.Add( Utility.TFormater.Input.Format("Dim AdjustableSpeedTorqueS({0})", FList.Count) )
			Expression.Add( Utility.TFormater.Input.Format("Dim StartingTorque({0})", FList.Count) )
			Expression.Add( Utility.TFormater.Input.Format("Dim EpigeneConservation({0})", FList.Count) )
			Expression.Add( Utility.TFormater.Input.Format("Dim IntervalTorque({0})", FList.Count) )
			Expression.Add( Utility.TFormater.Input.Format("Dim IntervalTorqueS({0})", FList.Count) )
			For m = 0 To FList.Count - 1 Step 1
				TorqueValue = TryCast(FList.Item(m), Elvira.TorqueValue.TTorqueValue)
				Expression.Add( String.Format("JL({0}) = {1}" , m + 1, Utility.TFormater.Input.FloatToStr(TorqueValue.CarryValue.JL)) )
				Expression.Add( String.Format("TF({0}) = {1}", m + 1, Utility.TFormater.Input.FloatToStr(TorqueValue.CarryValue.TF)) )
				Expression.Add( String.Format("TU({0}) = {1}", m + 1, Utility.TFormater.Input.FloatToStr(TorqueValue.CarryValue.TU)) )
				Expression.Add( String.Format("TH({0}) = {1}", m + 1, Utility.TFormater.Input.FloatToStr(TorqueValue.CarryValue.TH)) )
				Expression.Add( String.Format("V({0}) = {1}", m + 1, Utility.TFormater.Input.FloatToStr(TorqueValue.CarryValue.V)) )
				Expression.Add( String.Format("TimeInterval({0}) = {1}", m + 1, Utility.TFormater.Input.FloatToStr(TorqueValue.Time)) )
				Expression.Add( String.Format("PreFrequency({0}) = {1}", m + 1, Utility.TFormater.Input.FloatToStr(TorqueValue.PreFrequency)) )
				Expression.Add( String.Format("Frequency({0}) = {1}", m + 1, Utility.TFormater.Input.FloatToStr(TorqueValue.Frequency)) )
				Expression.Add( String.Format("Speed({0}) = {1}", m + 1, Utility.TFormater.Input.FloatToStr(TorqueValue.Speed)) )
				Expression.Add( String.Format("FrictionTorque({0}) = {1}", m + 1, Utility.TFormater.Input.FloatToStr(TorqueValue.FrictionTorque)) )
				Expression.Add( String.Format("AdjustableSpeedTorque({0}) = {1}", m + 1, Utility.TFormater.Input.FloatToStr(TorqueValue.AdjustableSpeedTorque)) )
				Expression.Add( String.Format("AdjustableSpeedTorqueS({0}) = {1}", m + 1, Utility.TFormater.Input.FloatToStr(TorqueValue.AdjustableSpeedTorqueS)) )
				Expression.Add( String.Format("StartingTorque({0}) = {1}", m + 1, Utility.TFormater.Input.FloatToStr(TorqueValue.StartingTorque)) )
				Expression.Add( String.Format("EpigeneConservation({0}) = {1}", m + 1, Utility.TFormater.Input.FloatToStr(TorqueValue.EpigeneConservation)) )
				Expression.Add( String.Format("IntervalTorque({0}) = {1}", m + 1, Utility.TFormater.Input.FloatToStr(TorqueValue.IntervalTorque)) )
				Expression.Add( String.Format("IntervalTorqueS({0}) = {1}", m + 1, Utility.TFormater.Input.FloatToStr(TorqueValue.IntervalTorqueS)) )
			Next
			Expression.Add( FMotorEpigeneTorqueMaxFormula )
			Script = Utility.TVBScript.GetScript()
			Script.ExecuteStatement( String.Join(vbCrLf, Expression) )
			' The result is read from the MotorEpigeneTorqueMax variable that the stored formula
			' must assign.
			FMotorEpigeneTorqueMax = CDbl(Script.Eval("MotorEpigeneTorqueMax"))
		Finally
			Expression.Clear()
		End Try
		'''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''' 
		'	最大速度を求める
		''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
		For n = 0 To FList.Count - 1 Step 1
			TorqueValue = TryCast(FList.Item(n), Elvira.TorqueValue.TTorqueValue)
			If TorqueValue.Speed > FMaxSpeed Then
				FMaxSpeed = TorqueValue.Speed
			End If
		Next
		''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''' 
		'	最大回転数を求める
		''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
		For o = 0 To FList.Count - 1 Step 1
			TorqueValue = TryCast(FList.Item(o), Elvira.TorqueValue.TTorqueValue)
			If System.Math.Abs(TorqueValue.Frequency) > FMaxFrequency Then
				FMaxFrequency = System.Math.Abs(TorqueValue.Frequency)
			End If
		Next
		''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
		'	最低速度を求める
		''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
		For p = 0 To FList.Count - 1 Step 1
			TorqueValue = TryCast(FList(p), Elvira.TorqueValue.TTorqueValue)
			If TorqueValue.Speed <> 0 And FMinSpeed = 0d Then
				FMinSpeed = TorqueValue.Speed
			End If
			If TorqueValue.Speed <> 0 And TorqueValue.Speed < FMinSpeed Then
				FMinSpeed = TorqueValue.Speed
			End If
		Next
		''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
		'	最低回転数を求める
		''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
		For q = 0 To FList.Count - 1 Step 1
			TorqueValue = TryCast(FList(q), Elvira.TorqueValue.TTorqueValue)
			If System.Math.Abs(TorqueValue.Frequency) <> 0 And FMinFrequency = 0d Then
				FMinFrequency = System.Math.Abs(TorqueValue.Frequency)
			End If
			If System.Math.Abs(TorqueValue.Frequency) <> 0 And System.Math.Abs(TorqueValue.Frequency) < FMinFrequency Then
				FMinFrequency = System.Math.Abs(TorqueValue.Frequency)
			End If
		Next
	End Sub
	Public Function Count() As Integer
		Return FList.Count
	End Function
	''' <summary>
	''' Returns a new list with the same item references, so adding to or removing from the result
	''' leaves FList unchanged, but edits to the items are shared.
	''' </summary>
	Public Function List() As List(Of Object)
		Dim Result As New List(Of Object)
		Result.AddRange( FList )
		Return Result
	End Function
	''' <summary>
	''' Builds a CRLF-joined text report of every interval's inputs followed by the summary values
	''' from the last Calc. Intervals are labelled with their 0-based list index, while the scripts
	''' index them from 1. Numbers are joined with &amp; and so use the default conversion to
	''' string.
	''' </summary>
	Public Function Status() As String
		Dim Result As String = ""
		Dim i As Integer
		Dim TorqueValue As TorqueValue.TTorqueValue
		Dim Report As New List(Of String)
		Try
			For i = 0 To FList.Count - 1 Step 1
				TorqueValue = TryCast(FList.Item(i), Elvira.TorqueValue.TTorqueValue)
				Report.Add("")
				Report.Add("==区間(" & i & ")")
				Report.Add("===受け渡し出力")
				Report.Add("イナーシャ=" & TorqueValue.CarryValue.JL)
				Report.Add("摩擦トルク=" & TorqueValue.CarryValue.TF)
				Report.Add("起動トルク=" & TorqueValue.CarryValue.TU)
				Report.Add("制止保持トルク=" & TorqueValue.CarryValue.TH)
				Report.Add("速度係数=" & TorqueValue.CarryValue.V)
				Report.Add("===区間トルク計算")
				Report.Add("時間間隔=" & TorqueValue.Time)
				Report.Add("前回の回転数=" & TorqueValue.PreFrequency)
				Report.Add("回転数=" & TorqueValue.Frequency)
				Report.Add("速度=" & TorqueValue.Speed)
				Report.Add("動作=" & TorqueValue.Stop_)
				Report.Add("摩擦=" & TorqueValue.FrictionTorque)
				Report.Add("加減速トルク=" & TorqueValue.AdjustableSpeedTorque)
				Report.Add("加減速トルクS字=" & TorqueValue.AdjustableSpeedTorqueS)
				Report.Add("起動トルク=" & TorqueValue.StartingTorque)
				Report.Add("外力・保持=" & TorqueValue.EpigeneConservation)
				Report.Add("区間トルク=" & TorqueValue.IntervalTorque)
				Report.Add("区間トルクS字=" & TorqueValue.IntervalTorqueS)
			Next
			Report.Add("")
			Report.Add("==区間トルク計算結果")
			Report.Add("合計時間=" & FTotalTime)
			Report.Add("実効トルク=" & FEffectiveTorque)
			Report.Add("最低速度=" & FMinSpeed)
			Report.Add("最大速度=" & FMaxSpeed)
			Report.Add("最小回転数=" & FMinFrequency)
			Report.Add("最大回転数=" & FMaxFrequency)
			Report.Add("必要最大トルク=" & FNecessityMaxTorque)
			Report.Add("最大走行トルク=" & FMotorRunningTorqueMax)
			Report.Add("")
			Result = String.Join(vbCrLf, Report)
		Finally
			' The Finally empties the line list after the join, and Result already holds the
			' finished text.
			Report.Clear()
		End Try
		Return Result
	End Function
End Class
