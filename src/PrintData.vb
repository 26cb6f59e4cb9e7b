Option Compare Text

Imports Elvira.CalcDischarge

''' <summary>
''' Container for shared static helpers and the nested template, block-row and print-data types; it
''' holds no state of its own.
''' </summary>
Public Class PrintData

	''' <summary>
	''' Turns a DataTable cell into text: a DBNull cell becomes an empty string and any other value
	''' is converted with ToString.
	''' </summary>
	Private Shared Function _IsDBNullCheck(ByVal data As Object) As String
		If Not IsDBNull(data) Then
			Return data.ToString()
		End If
		Return ""
	End Function


	''' <summary>
	''' Reads every s_message row of one message class and keeps the five CSV layout parts whose
	''' msg_control names match. Controls that don't match are ignored, parts with no row stay
	''' Nothing, and if a control appears twice the later row wins.
	''' </summary>
	Private Shared Function GetCSVTemplate(ByVal Query As TADOQuery, ByVal CLS As String) As TTemplate
		Dim buf As String

		Dim template As TTemplate = New TTemplate()

		' The query object is shared, so earlier results and SQL must be cleared before a new
		' statement is set up.
		Query.DatasetClear()
		Query.SQLClear()
		Query.SQL = "select msg_control,msg_value from s_message where msg_class=?"
		Query.SetAdapter()
		' OleDb binds "?" placeholders by position, so the order in which parameters are added
		' matters more than the "@msg_class" name.
		Query.SetParam.SelectCommand.Parameters.Add("@msg_class", System.Data.OleDb.OleDbType.VarChar).Value = CLS
		Query.Open()

		For row As Integer = 0 To Query.DataTable.Rows.Count - 1
			buf = _IsDBNullCheck(Query.DataTable.Rows(row)("msg_control"))

			' Under Option Compare Text these tests ignore case, so a stored control such as
			' "csvtemplatebody" still fills Body.
			If buf = "CsvTemplateHead" Then
				template.Header = _IsDBNullCheck(Query.DataTable.Rows(row)("msg_value"))
			ElseIf buf = "CsvTemplateHead_Brushless" Then
				template.Header_Brushless = _IsDBNullCheck(Query.DataTable.Rows(row)("msg_value"))
			ElseIf buf = "CsvTemplateBody" Then
				template.Body = _IsDBNullCheck(Query.DataTable.Rows(row)("msg_value"))
			ElseIf buf = "CsvTemplateBodyS" Then
				template.BodyS = _IsDBNullCheck(Query.DataTable.Rows(row)("msg_value"))
			ElseIf buf = "CsvTemplateFoot" Then
				template.Footer = _IsDBNullCheck(Query.DataTable.Rows(row)("msg_value"))
			End If
		Next

		' Leaves the shared query empty so the next caller starts from a clean state.
		Query.DatasetClear()
		Query.SQLClear()

		Return template

	End Function

	''' <summary>
	''' ブロック線図関連の項目名をコピーして辞書を作る
	''' </summary>
	Private Shared Function MakeBlockItemNameList(ByVal ValueList As Dictionary(Of String, String)) As Dictionary(Of String, String)
		' The twelve carry-value symbols and the five gear keys below make up the 17 keys copied
		' into the returned dictionary; ValueList must hold every one of them, or the indexer
		' throws KeyNotFoundException.
		Dim StrList As String() = New String(11) {}
		StrList(0) = "WAout"
		StrList(1) = "WJout"
		StrList(2) = "Uout"
		StrList(3) = "Hout"
		StrList(4) = "Fout"
		StrList(5) = "Vout"
		StrList(6) = "JLout"
		StrList(7) = "TFout"
		StrList(8) = "TUout"
		StrList(9) = "THout"
		StrList(10) = "Aout"
		StrList(11) = "Bout"

		Dim Glosses As String() = New String(4) {}

		Glosses(0) = "ReducingRatio"
		Glosses(1) = "GearInertia"
		Glosses(2) = "GearTorque"
		Glosses(3) = "GearEta"
		Glosses(4) = "BacklashValue"

		' Gear keys are added first and carry symbols second; callers look entries up by key, so
		' this order only matters for enumeration.
		Dim ValueLists As Dictionary(Of String, String) = New Dictionary(Of String, String)()
		For i As Integer = LBound(Glosses) To UBound(Glosses)
			ValueLists.Add(Glosses(i), ValueList(Glosses(i)))
		Next
		For i As Integer = LBound(StrList) To UBound(StrList)
			ValueLists.Add(StrList(i), ValueList(StrList(i)))
		Next

		Return ValueLists
	End Function

	''' <summary>
	''' Holds the five layout fragments of one CSV report: a header, an alternative header for
	''' brushless motors, two body variants and a footer.
	''' </summary>
	Public Class TTemplate
		Public Header As String
		Public Header_Brushless As String
		Public Body As String
		Public BodyS As String
		Public Footer As String

		''' <summary>
		''' Each factory below only selects the s_message class for its report and delegates to
		''' GetCSVTemplate, which clears the query when it finishes.
		''' </summary>
		Public Shared Function GetSummryCSVTemplate(ByVal Query As TADOQuery) As TTemplate
			Return GetCSVTemplate(Query, "form_print_summary")
		End Function

		Public Shared Function GetDrivePatternCSVTemplate(ByVal Query As TADOQuery) As TTemplate
			Return GetCSVTemplate(Query, "form_print_drivepattern")
		End Function

		Public Shared Function GetBlockCSVTemplate(ByVal Query As TADOQuery) As TTemplate
			Return GetCSVTemplate(Query, "form_print_block")
		End Function

		Public Shared Function GetTorqueCSVTemplate(ByVal Query As TADOQuery) As TTemplate
			Return GetCSVTemplate(Query, "form_print_torque")
		End Function

		Public Shared Function GetDischargeCSVTemplate(ByVal Query As TADOQuery) As TTemplate
			Return GetCSVTemplate(Query, "form_print_discharge")
		End Function
	End Class

	''' <summary>
	''' Gives indexed access to the prepared dictionaries for each block factor row.
	''' </summary>
	Public Interface IPrintDataBlockPatternFactor
		Function Get_(ByVal RecNo As Integer) As Dictionary(Of String, String)
	End Interface

	''' <summary>
	''' Stores one remapped dictionary per block factor, in the same order as the body rows it was
	''' built from.
	''' </summary>
	Public Class TPrintDataBlockPatternFactor
		Implements IPrintDataBlockPatternFactor

		''' <summary>
		''' Filled by CreatePrintDataBlockPatternFactor; entry i corresponds to TPrintData.Body(i).
		''' </summary>
		Public FItems As List(Of Dictionary(Of String, String))

		Public Sub New()
			FItems = New List(Of Dictionary(Of String, String))()
		End Sub

		''' <summary>
		''' No bounds check here; an index outside FItems raises ArgumentOutOfRangeException from
		''' the list.
		''' </summary>
		Public Function Get_(ByVal RecNo As Integer) As Dictionary(Of String, String) Implements IPrintDataBlockPatternFactor.Get_
			Return FItems(RecNo)
		End Function

		''' <summary>
		''' Converts one factor row from SetFactorData into the numbered LRItem keys of the block
		''' pattern layout. HeaderData must contain the title keys used below and every key required
		''' by MakeBlockItemNameList, and RowData must contain ImageFile, FactorName and BlockName;
		''' a missing key throws KeyNotFoundException.
		''' </summary>
		Public Shared Function MakeRowData(ByVal RecNo As Integer, ByVal HeaderData As Dictionary(Of String, String), ByVal RowData As Dictionary(Of String, String)) As Dictionary(Of String, String)
			Dim ControlNames As String() = New String(11) {}
			ControlNames(0) = "WAout"
			ControlNames(1) = "WJout"
			ControlNames(2) = "Uout"
			ControlNames(3) = "Hout"
			ControlNames(4) = "Fout"
			ControlNames(5) = "Vout"
			ControlNames(6) = "JLout"
			ControlNames(7) = "TFout"
			ControlNames(8) = "TUout"
			ControlNames(9) = "THout"
			ControlNames(10) = "Aout"
			ControlNames(11) = "Bout"

			Dim Glosses As String() = New String(4) {}

			Glosses(0) = "ReducingRatio"
			Glosses(1) = "GearInertia"
			Glosses(2) = "GearTorque"
			Glosses(3) = "GearEta"
			Glosses(4) = "BacklashValue"

			Dim NameList As Dictionary(Of String, String) = New Dictionary(Of String, String)()
			Dim HashData As Dictionary(Of String, String) = New Dictionary(Of String, String)()

			' HashData.Add throws on a repeated key, so each layout key below is written exactly
			' once.
			HashData.Add("LRItemInputDataTitle", HeaderData("LRItemInputDataTitle"))
			HashData.Add("LRItemCarryDataTitle", HeaderData("LRItemCarryDataTitle"))
			HashData.Add("LRItemInputDataTitle1", HeaderData("LRItemInputDataTitle1"))
			HashData.Add("LRItemInputDataTitle2", HeaderData("LRItemInputDataTitle2"))
			HashData.Add("LRItemInputDataTitle3", HeaderData("LRItemInputDataTitle3"))
			HashData.Add("LRItemInputDataValue", HeaderData("LRItemInputDataValue"))
			HashData.Add("LRImageFactorImage", RowData("ImageFile"))
			' The "0,0" format gives at least two digits with group separators: RecNo 0 becomes
			' "01", RecNo 11 becomes "12", and 1233 becomes "1,234" under a comma-grouping
			' culture.
			HashData.Add("LRItemFactorTitle", HeaderData("LRItemFactorTitle") & (RecNo + 1).ToString("0,0"))
			HashData.Add("LRItemInputDataValue1", RowData("FactorName"))

			' A factor owned by another factor shows its owner's caption here; otherwise it falls
			' back to the factor's own name.
			If RowData.ContainsKey("OwnerFactorName") AndAlso RowData("OwnerFactorName") <> "" Then
				HashData.Add("LRItemInputDataValue2", RowData("OwnerFactorName"))
			Else
				HashData.Add("LRItemInputDataValue2", RowData("FactorName"))
			End If

			HashData.Add("LRItemInputDataValue3", RowData("BlockName"))

			' Input items ItemName0..ItemName12 are placed at layout slots 4..16 (slots 1-3 are
			' taken above). For example ItemName2 goes to LRItemInputDataTitle6, and any missing
			' or empty name leaves both title and value of that slot blank.
			For i As Integer = 0 To 12
				If (RowData.ContainsKey("ItemName" & i.ToString())) AndAlso (RowData("ItemName" & i.ToString()) <> "") Then
					HashData.Add("LRItemInputDataTitle" & (i + 4).ToString(), RowData("ItemName" & i.ToString()))
					' Assumes ItemValue exists whenever ItemName is present and non-empty;
					' SetFactorData always writes them as a pair.
					HashData.Add("LRItemInputDataValue" & (i + 4).ToString(), RowData("ItemValue" & i.ToString()))
				Else
					HashData.Add("LRItemInputDataTitle" & (i + 4).ToString(), "")
					HashData.Add("LRItemInputDataValue" & (i + 4).ToString(), "")
				End If
			Next


			' The NameList supplies the printed label for each carry symbol, taken from the header
			' messages.
			NameList = PrintData.MakeBlockItemNameList(HeaderData)

			' n is the next free carry slot; non-empty values are packed with no gaps. For
			' example, if only Uout and Vout are filled, they take slots 1 and 2 and slots 3..12
			' are blanked below.
			Dim n = 1

			For Each ControlName As String In ControlNames
				If RowData.ContainsKey(ControlName) Then
					If RowData(ControlName) <> "" Then
						HashData.Add("LRItemCarryDataTitle" + n.ToString(), NameList(ControlName))
						HashData.Add("LRItemCarryDataValue" + n.ToString(), RowData(ControlName))
						n += 1
					End If
				End If
			Next

			' Pads the remaining carry slots up to 12, one per control name, so the layout always
			' finds all 24 keys.
			Do While n <= 12
				HashData.Add("LRItemCarryDataTitle" + n.ToString(), "")
				HashData.Add("LRItemCarryDataValue" + n.ToString(), "")
				n += 1
			Loop


			' Only NameList is cleared; HashData is returned to the caller unchanged.
			NameList.Clear()
			NameList = Nothing

			Return HashData
		End Function
	End Class

	''' <summary>
	''' Print data.
	''' 印刷データ
	''' </summary>
	Public Class TPrintData
		''' <summary>
		''' Header fields keyed by layout name. Each Get...Data function decides which keys exist,
		''' so a key missing for one motor type can be present for another.
		''' </summary>
		Private FHeader As Dictionary(Of String, String)
		''' <summary>
		''' One dictionary per printed row, in print order.
		''' </summary>
		Private FBody As List(Of Dictionary(Of String, String))
		Private FFooter As Dictionary(Of String, String)
		''' <summary>
		''' Shared between calls and reassigned by SetFactorData, which FormatMeasure then reads to
		''' convert units.
		''' </summary>
		Private Shared _MeasureManager As Measure.TMeasureManager = Nothing
		''' <summary>
		''' Set by SetFactorData just before FormatMeasure is used and reset to Nothing afterward,
		''' so FormatMeasure only works between those two points.
		''' </summary>
		Private Shared _CarryValueUnit As Elvira.CarryValue.TCarryValueUnit = Nothing

		Public ReadOnly Property Header() As Dictionary(Of String, String)
			Get
				Return FHeader
			End Get
		End Property

		Public ReadOnly Property Body() As List(Of Dictionary(Of String, String))
			Get
				Return FBody
			End Get
		End Property

		Public ReadOnly Property Footer() As Dictionary(Of String, String)
			Get
				Return FFooter
			End Get
		End Property

		Public Sub New()
			FHeader = New Dictionary(Of String, String)()
			FBody = New List(Of Dictionary(Of String, String))()
			FFooter = New Dictionary(Of String, String)()
		End Sub

		Public Shared Function GetSummuryData(ByVal Query As TADOQuery, ByVal Motor As TMotor, ByVal StoppingAccuracy As Double, ByVal PositionRange As String) As TPrintData
			Dim StrList As Dictionary(Of String, String) = New Dictionary(Of String, String)()
			Dim ret As TPrintData = Nothing
			Dim version As String
			Dim buf As String
			Dim medcutak, fp As String

			Try
				Query.DatasetClear()
				Query.SQLClear()
				' Rows(0) requires a version row with mdv_cd=1; if there is none, the exception
				' reaches the catch block and the result is Nothing.
				Query.SQL = "select mdv_value from m_db_version where mdv_cd=1"
				Query.SetAdapter()
				Query.Open()

				version = Query.DataTable.Rows(0)("mdv_value").ToString()

				Query.DatasetClear()
				Query.SQLClear()
				' Ordering by msg_cd keeps the reading order fixed; StrList.Add throws on a
				' repeated msg_control, which ends the whole function through the catch.
				Query.SQL = "select msg_value,msg_control from s_message where msg_class=? order by msg_cd"
				Query.SetAdapter()
				Query.SetParam.SelectCommand.Parameters.Add("@msg_class", System.Data.OleDb.OleDbType.VarChar).Value = "form_motor_detail"
				Query.Open()

				Dim i As Integer
				For i = 0 To Query.DataTable.Rows.Count - 1
					If IsDBNull(Query.DataTable.Rows(i)("msg_value")) Then
						buf = ""
					Else
						buf = Query.DataTable.Rows(i)("msg_value").ToString()
					End If
					StrList.Add(Query.DataTable.Rows(i)("msg_control").ToString(), buf)
				Next

				' For brushless motors, two labels are replaced in place by their brushless
				' variants, so later lookups of the plain keys pick up the brushless text.
				If Motor.IsBrushless = True Then
					StrList("GridMotorCalc[0,1]") = StrList("GridMotorCalc[0,1]_brushless")
					StrList("MemoComment") = StrList("MemoCommentBrushless")
				End If

				Query.DatasetClear()
				Query.SQLClear()

				' Both option texts are read before ret exists; they are used only in the
				' AdjudicationResult = 5 branch.
				medcutak = StrList("GridMotorOpt[1,4](5)")

				fp = ""
				If Motor.IsBrushless = True Then
					fp = StrList("GridMotorOpt[1,4](5)_Brushless")
				End If

				ret = New TPrintData()
				ret.Header.Add("MotorNumber", Motor.Model)
				' An empty gear head, a full-width dash or an ASCII dash are all printed as a
				' single "-".
				If Motor.GearHead = "" Or Motor.GearHead = "―" Or Motor.GearHead = "-" Then
					ret.Header.Add("GearHeadNumber", "-")
				Else
					ret.Header.Add("GearHeadNumber", Motor.GearHead)
				End If

				' Brushless motors sold with a cable print the second amplifier number; every
				' other motor prints the first.
				If Motor.IsBrushless = True AndAlso Motor.IsWithCable = True Then
					ret.Header.Add("AmpNumber", Motor.Amplifier2)
				Else
					ret.Header.Add("AmpNumber", Motor.Amplifier1)
				End If
				ret.Header.Add("Output", Motor.Output)
				ret.Header.Add("PowerSource", Motor.Phase)
				ret.Header.Add("ElectricPressure", Motor.Supply)
				ret.Header.Add("Encoder", Motor.Encoder)
				ret.Header.Add("Brake", Motor.Brake)
				ret.Header.Add("Gear", Motor.Gear)
				If Motor.ReducingRatio = "" Then
					ret.Header.Add("ModeratingRatio", "-")
				Else
					ret.Header.Add("ModeratingRatio", Motor.ReducingRatio)
				End If
				ret.Header.Add("BackLash", Motor.Backlash)
				ret.Header.Add("OilSeal", Motor.OilSeal)
				ret.Header.Add("MotorShaft", Motor.MotorShaft)

				' String.Contains is case-sensitive even under Option Compare Text, so only the
				' exact series substrings "JN2" and "JL10" select the alternative interface title.
				If Motor.SeriesValue.Contains("JN2") Or Motor.SeriesValue.Contains("JL10") Then
					ret.Header.Add("InterfaceTitle", StrList("GridMotorBase[0,13]JN2_JL10"))
				Else
					ret.Header.Add("InterfaceTitle", StrList("GridMotorBase[0,13]"))
				End If

				ret.Header.Add("Interface", Motor.InterfaceValue)

				ret.Header.Add("GearType", Motor.GearType)

				' For brushless motors the rated inertia is AllowableMomentMotor, printed as "-"
				' when it is zero; other motors print RotorInertia.
				If Motor.IsBrushless = True Then
					If Motor.AllowableMomentMotor = 0 Then
						ret.Header.Add("RotorInertiaRated", "-")
					Else
						ret.Header.Add("RotorInertiaRated", Utility.TFormater.Output().Format(Motor.AllowableMomentMotor))
					End If
				Else
					ret.Header.Add("RotorInertiaRated", Utility.TFormater.Output().Format(Motor.RotorInertia))
				End If
				ret.Header.Add("RotorInertiaRatedMeasure", StrList("GridMotorCalc[2,1]"))

				' A zero warning inertia prints a fixed label text instead of a number.
				If Motor.WarningInertia = 0.0 Then
					ret.Header.Add("RotorInertiaCriterion", StrList("GridMotorCalc[3,1]_brushless"))

				Else
					ret.Header.Add("RotorInertiaCriterion", Utility.TFormater.Output().Format(Motor.WarningInertia))
				End If
				If Motor.IsBrushless Then
					If CInt(Motor.MotorShaftID) = 2 Then
						ret.Header.Add("RotorInertiaCriterionMeasure", StrList("GridMotorCalc[4,1]_brushless2"))
					Else
						ret.Header.Add("RotorInertiaCriterionMeasure", StrList("GridMotorCalc[4,1]_brushless"))
					End If
				Else
					ret.Header.Add("RotorInertiaCriterionMeasure", StrList("GridMotorCalc[4,1]"))
				End If
				ret.Header.Add("RotorInertiaResult", Utility.TFormater.Output().Format(Motor.JL))
				ret.Header.Add("RotorInertiaResultMeasure", StrList("GridMotorCalc[6,1]"))
				' And/Or do not short-circuit, so all operands are evaluated. The percent becomes
				' "-" for any KV function, or for a brushless GV motor whose MotorShaftID is 2.
				If (Motor.IsBrushless And (Motor.FunctionValue.IndexOf("GV") <> -1 And Motor.MotorShaftID = 2)) Or Motor.FunctionValue.IndexOf("KV") <> -1 Then
					ret.Header.Add("RotorInertiaPercent", "-")
				Else
					ret.Header.Add("RotorInertiaPercent", Utility.TFormater.Output().Format(Motor.InertiaRatio))
				End If
				If Motor.IsBrushless Then
					ret.Header.Add("RotorInertiaPercentMeasure", StrList("GridMotorCalc[8,1]_brushless"))
				Else
					ret.Header.Add("RotorInertiaPercentMeasure", StrList("GridMotorCalc[8,1]"))
				End If
				ret.Header.Add("RotorInertiaAdjudication", Motor.InertiaAdjudicationStr())

				ret.Header.Add("FrequencyRatedMin", Utility.TFormater.Output().Format(Motor.MinSpeed))
				ret.Header.Add("FrequencyRated", Utility.TFormater.Output().Format(Motor.RatedSpeed))
				ret.Header.Add("FrequencyRatedMeasure", StrList("GridMotorCalc[2,2]"))

				' Brushless motors also get a minimum-speed criterion and its own unit labels; the
				' criterion values here use CStr instead of the shared formatter.
				If Motor.IsBrushless Then
					ret.Header.Add("FrequencyCriterionMin", CStr(Motor.MinSpeed))
					ret.Header.Add("FrequencyCriterion", CStr(Motor.RatedSpeed))
					ret.Header.Add("FrequencyCriterionMeasure", StrList("GridMotorCalc[4,2]_brushless"))

					ret.Header.Add("FrequencyCriterionMeasureMin", StrList("FrequencyCriterionMeasureMin"))
					ret.Header.Add("FrequencyCriterionMeasureMax", StrList("GridMotorCalc[4,2]"))
				Else
					ret.Header.Add("FrequencyCriterion", Utility.TFormater.Output().Format(Motor.RatedSpeed))
					ret.Header.Add("FrequencyCriterionMeasure", StrList("GridMotorCalc[4,2]"))
				End If
				ret.Header.Add("FrequencyResultMin", Utility.TFormater.Output().Format(Motor.MinSpeedMin))
				ret.Header.Add("FrequencyResult", Utility.TFormater.Output().Format(Motor.MaxSpeedMax))
				ret.Header.Add("FrequencyResultMeasure", StrList("GridMotorCalc[6,2]"))
				' Guards against division by zero. For example, MaxSpeedMax 1500 with RatedSpeed
				' 3000 gives "50". FrequencyPercentMin is added only in this branch, and is "0"
				' when MinSpeed is zero.
				If Motor.RatedSpeed <> 0 Then
					ret.Header.Add("FrequencyPercentMin", If(Motor.MinSpeed <> 0, Utility.TFormater.Output().Format(Motor.MinSpeedMin / Motor.MinSpeed * 100.0), "0"))
					ret.Header.Add("FrequencyPercent", Utility.TFormater.Output().Format(Motor.MaxSpeedMax / Motor.RatedSpeed * 100.0))
				Else
					ret.Header.Add("FrequencyPercent", "0")
				End If
				ret.Header.Add("FrequencyPercentMeasure", StrList("GridMotorCalc[8,2]"))
				ret.Header.Add("FrequencyAdjudicationMin", Motor.MinSpeedAdjudicationStr())
				ret.Header.Add("FrequencyAdjudication", Motor.MaxSpeedAdjudicationStr())

				' A brushless motor with GearShaftID 1 is rated by its permissible shaft torque;
				' all others use RatedTorque. The running torque block below uses the same rule.
				If Motor.IsBrushless And CInt(Motor.GearShaftID) = 1 Then
					ret.Header.Add("EffectiveTorqueRated", Utility.TFormater.Output().Format(Motor.PermissibleShaftTorque))
				Else
					ret.Header.Add("EffectiveTorqueRated", Utility.TFormater.Output().Format(Motor.RatedTorque))
				End If

				ret.Header.Add("EffectiveTorqueRatedMeasure", StrList("GridMotorCalc[2,3]"))
				' The criterion ratios are stored as fractions and printed as percentages, e.g.
				' 0.8 becomes 80.
				ret.Header.Add("EffectiveTorqueCriterion", Utility.TFormater.Output().Format(Motor.WarningTorqueDef * 100.0))
				ret.Header.Add("EffectiveTorqueCriterionMeasure", StrList("GridMotorCalc[4,3]"))
				ret.Header.Add("EffectiveTorqueResult", Utility.TFormater.Output().Format(Motor.EffectiveTorque))
				ret.Header.Add("EffectiveTorqueResultMeasure", StrList("GridMotorCalc[6,3]"))
				ret.Header.Add("EffectiveTorquePercent", Utility.TFormater.Output().Format(Motor.EffectiveTorquePercent))
				ret.Header.Add("EffectiveTorquePercentMeasure", StrList("GridMotorCalc[8,3]"))
				ret.Header.Add("EffectiveTorqueAdjudication", Motor.EffectiveTorqueAdjudicationStr())

				If Motor.IsBrushless And CInt(Motor.GearShaftID) = 1 Then
					ret.Header.Add("RunningTorqueRated", Utility.TFormater.Output().Format(Motor.PermissibleShaftTorque))
				Else
					ret.Header.Add("RunningTorqueRated", Utility.TFormater.Output().Format(Motor.RatedTorque))
				End If

				ret.Header.Add("RunningTorqueRatedMeasure", StrList("GridMotorCalc[2,4]"))
				ret.Header.Add("RunningTorqueCriterion", Utility.TFormater.Output().Format(Motor.WarningTorqueLow * 100.0))
				ret.Header.Add("RunningTorqueCriterionMeasure", StrList("GridMotorCalc[4,4]"))
				ret.Header.Add("RunningTorqueResult", Utility.TFormater.Output().Format(Motor.RunningTorqueMax))
				ret.Header.Add("RunningTorqueResultMeasure", StrList("GridMotorCalc[6,4]"))
				ret.Header.Add("RunningTorquePercent", Utility.TFormater.Output().Format(Motor.RunningTorqueMaxPercent))
				ret.Header.Add("RunningTorquePercentMeasure", StrList("GridMotorCalc[8,4]"))
				ret.Header.Add("RunningTorqueAdjudication", Motor.RunningTorqueAdjudicationStr())

				ret.Header.Add("MaxTorqueRated", Utility.TFormater.Output().Format(Motor.MaxTorque))
				ret.Header.Add("MaxTorqueRatedMeasure", StrList("GridMotorCalc[2,5]"))
				ret.Header.Add("MaxTorqueCriterion", Utility.TFormater.Output().Format(Motor.WarningTorqueHigh * 100.0))
				ret.Header.Add("MaxTorqueCriterionMeasure", StrList("GridMotorCalc[4,5]"))
				ret.Header.Add("MaxTorqueResult", Utility.TFormater.Output().Format(Motor.NecessityMaxTorque))
				ret.Header.Add("MaxTorqueResultMeasure", StrList("GridMotorCalc[6,5]"))
				ret.Header.Add("MaxTorquePercent", Utility.TFormater.Output().Format(Motor.MaxTorquePercent))
				ret.Header.Add("MaxTorquePercentMeasure", StrList("GridMotorCalc[8,5]"))
				ret.Header.Add("MaxTorqueAdjudication", Motor.MaxTorqueAdjudicationStr())

				' Brushless motors read the rated value from the Brushless table (t1 when
				' GearShaftID is 2, t13 otherwise); others use StallTorque if it is positive,
				' falling back to RatedTorque.
				If Motor.IsBrushless And CInt(Motor.GearShaftID) = 2 Then
					ret.Header.Add("EpigeneTorqueRated", Utility.TFormater.Output().Format(CDbl(Motor.Brushless("t1"))))
				ElseIf Motor.IsBrushless = True Then
					ret.Header.Add("EpigeneTorqueRated", Utility.TFormater.Output().Format(CDbl(Motor.Brushless("t13"))))
				ElseIf Motor.StallTorque > 0 Then
					ret.Header.Add("EpigeneTorqueRated", Utility.TFormater.Output().Format(Motor.StallTorque))
				Else
					ret.Header.Add("EpigeneTorqueRated", Utility.TFormater.Output().Format(Motor.RatedTorque))
				End If
				ret.Header.Add("EpigeneTorqueRatedMeasure", StrList("GridMotorCalc[2,6]"))
				ret.Header.Add("EpigeneTorqueCriterion", Utility.TFormater.Output().Format(Motor.WarningTorqueLow * 100.0))
				ret.Header.Add("EpigeneTorqueCriterionMeasure", StrList("GridMotorCalc[4,6]"))
				ret.Header.Add("EpigeneTorqueResult", Utility.TFormater.Output().Format(Motor.EpigeneTorqueMax))
				ret.Header.Add("EpigeneTorqueResultMeasure", StrList("GridMotorCalc[6,6]"))
				ret.Header.Add("EpigeneTorquePercent", Utility.TFormater.Output().Format(Motor.EpigeneTorqueMaxPercent))
				ret.Header.Add("EpigeneTorquePercentMeasure", StrList("GridMotorCalc[8,6]"))
				ret.Header.Add("EpigeneTorqueAdjudication", Motor.EpigeneTorqueAdjudicationStr())


				ret.Header.Add("AllowableDischargeRated", Utility.TFormater.Output().Format(Motor.AllowableDischarge))
				ret.Header.Add("AllowableDischargeRatedMeasure", StrList("GridMotorCalc[2,7]"))
				ret.Header.Add("AllowableDischargeCriterion", Utility.TFormater.Output().Format(Motor.WarningAllowableDischargeDetail * 100.0))
				ret.Header.Add("AllowableDischargeCriterionMeasure", StrList("GridMotorCalc[4,7]"))
				ret.Header.Add("AllowableDischargeResult", Utility.TFormater.Output().Format(Motor.AllowableDischargeMax))
				ret.Header.Add("AllowableDischargeResultMeasure", StrList("GridMotorCalc[6,7]"))

				' A "-" load rate is printed as it is; any other text is parsed as a number and
				' reformatted.
				If Motor.RegenerationResistanceLoadRate <> "-" Then
					ret.Header.Add("AllowableDischargePercent", Utility.TFormater.Output().Format(Utility.TFormater.Output().StrToFloat(Motor.RegenerationResistanceLoadRate)))
				Else
					ret.Header.Add("AllowableDischargePercent", Motor.RegenerationResistanceLoadRate)
				End If

				ret.Header.Add("AllowableDischargePercentMeasure", StrList("GridMotorCalc[8,7]"))
				ret.Header.Add("AllowableDischargeAdjudication", StrList("GridMotorCalc[9,7]"))

				' Brushless motors at or above 8.0 replace the fixed judgement label with the
				' regenerative resistor NG text.
				If Motor.IsBrushless = True AndAlso Motor.AllowableDischargeMax >= 8.0 Then
					ret.Header("AllowableDischargeAdjudication") = Motor.RegenerativeResistorNGResultStr()
				End If
				ret.Header.Add("AdjudicationResult", Motor.AdjudicationResultStr())
				' Only results 3 to 6 add the ExternalResistor, AllowableDischargeMax and
				' PureExternalResistor keys; for any other result these keys are absent from the
				' header.
				Select Case Motor.AdjudicationResult
					Case 3
						ret.Header.Add("ExternalResistor", "-")
						ret.Header.Add("AllowableDischargeMax", "-")
						ret.Header.Add("PureExternalResistor", "-")
					Case 4
						ret.Header.Add("ExternalResistor", "-")
						ret.Header.Add("AllowableDischargeMax", "-")
						ret.Header.Add("PureExternalResistor", "-")
					Case 5
						ret.Header.Add("ExternalResistor", Utility.TFormater.Output().Format("{0}", CInt(Motor.ExternalResistor).ToString() + StrList("GridMotorOpt[2,0]")))
						' Triples the maximum discharge and rounds it to one decimal before the
						' unit text is appended; for example 2.34 gives 7.02, which becomes "7.0".
						ret.Header.Add("AllowableDischargeMax", Utility.TFormater.Output().FloatToStr(CDbl(Format(Motor.AllowableDischargeMax * 3.0, "0.0"))) + StrList("GridMotorOpt[3,0]"))
						ret.Header.Add("PureExternalResistor", medcutak)

						' Brushless motors overwrite the four values just added, showing "-" and
						' the brushless option text instead.
						If Motor.IsBrushless = True Then
							ret.Header("AdjudicationResult") = "-"
							ret.Header("ExternalResistor") = "-"
							ret.Header("AllowableDischargeMax") = "-"
							ret.Header("PureExternalResistor") = fp
						End If


					Case 6
						ret.Header.Add("ExternalResistor", Utility.TFormater.Output().Format("{0}", CInt(Motor.ExternalResistor).ToString() + StrList("GridMotorOpt[2,0]")))
						ret.Header.Add("AllowableDischargeMax", Utility.TFormater.Output().Format("{0}", CInt(Motor.ExternalResistorCapacity).ToString()) + StrList("GridMotorOpt[3,0]"))
						ret.Header.Add("PureExternalResistor", Motor.PureExternalResistor)
				End Select

				' Turns the printf-style accuracy format into .NET placeholders one occurrence at
				' a time (start 1, count 1). For example "±%s (%s)" becomes "±{0} (%s)" and then
				' "±{0} ({1})", which the two-element list e fills.
				Dim buf0 As String = TCalcCarryValue.Get_().GetStoppingAccuracyFormat(Query)
				buf0 = Replace(buf0, "%s", "{0}", 1, 1)
				buf0 = Replace(buf0, "%s", "{1}", 1, 1)
				Dim e = New List(Of String)()
				e.Add(Utility.TFormater.Output().Format(StoppingAccuracy))

				e.Add(PositionRange)
				Dim buf1 As String = Utility.TFormater.Output().Format(buf0, e)

				' IndexOf is case-sensitive; a GV or KV function anywhere in FunctionValue
				' suppresses the accuracy text.
				If Motor.FunctionValue.IndexOf("GV") <> -1 Or Motor.FunctionValue.IndexOf("KV") <> -1 Then
					ret.Header.Add("StoppingAccuracy", "-")
				Else
					ret.Header.Add("StoppingAccuracy", buf1)
				End If

				ret.Header.Add("ApplicationVersion", Utility.TApplicationVersionInfo.Get_().StringVersion)
				ret.Header.Add("DatabaseVersion", version)

				' Body rows are added last, so a failure while reading a factor leaves the
				' complete header with a partial body.
				SetFactorsData(ret.Body, Query)

			Catch e As Exception
				' The error is shown and not rethrown; callers must handle a Nothing or partial
				' result.
				MessageBox.Show(e.Message, "PrintData.vb: TprintData.GetSummuryData")
			Finally
				' Runs on both success and failure; only the local message dictionary is
				' discarded.
				StrList.Clear()
				StrList = Nothing
			End Try

			Return ret
		End Function

		''' <summary>
		''' Adds one dictionary per factor, walking from the last index down to 1. The output is
		''' therefore in reverse order and never includes factor 0, which GetBlockData prints
		''' separately as the footer.
		''' </summary>
		Private Shared Sub SetFactorsData(ByVal List As List(Of Dictionary(Of String, String)), ByVal Query As TADOQuery)
			Dim i As Integer
			Dim Factor As Block.TFactor = Nothing

			' With FactorCount of 1 or less, the loop runs zero times and List stays unchanged.
			For i = TCalcCarryValue.Get_().FactorCount - 1 To 1 Step -1
				Factor = TCalcCarryValue.Get_().GetFactor(i)

				Dim StrList As Dictionary(Of String, String) = New Dictionary(Of String, String)()

				SetFactorData(Factor, StrList, Query)

				List.Add(StrList)
			Next
		End Sub

		''' <summary>
		''' Converts a carry value given as text from the unit registered for Symbol into that
		''' measure class's user unit, and appends the unit caption. Requires _CarryValueUnit and
		''' _MeasureManager to be set, which SetFactorData does before calling it.
		''' </summary>
		Private Shared Function FormatMeasure(ByVal InValue As String, ByVal Symbol As String) As String
			Dim measureCaption As String = ""
			Dim measure As Measure.TMeasure
			Dim userMeasure As Measure.TMeasure
			Dim retValue As String = InValue
			Dim dblValue As Double

			' Empty input is returned as it is, so blank values stay blank instead of becoming
			' "0".
			If InValue.Length = 0 Then
				Return retValue
			End If

			' Text that does not parse is treated as 0, so "abc" prints as a formatted zero.
			If Double.TryParse(InValue, dblValue) = False Then
				dblValue = 0
			End If

			' A symbol with no registered measure is formatted as a plain number with no unit
			' suffix.
			measure = _CarryValueUnit.GetMeasure(Symbol)
			If IsNothing(measure) = False Then
				userMeasure = measure.MeasureClass.UserMeasure
				dblValue = _MeasureManager.Convert(measure.ID, userMeasure.ID, dblValue)
				retValue = Utility.TFormater.Output().Format(dblValue) + " " + userMeasure.Caption
			Else
				retValue = Utility.TFormater.Output().Format(dblValue)
			End If

			Return retValue

		End Function

		''' <summary>
		''' Fills StrList with everything printed for one factor: its carry values converted to user
		''' units, captions and image, gear data and the four rolling-value variants for motor
		''' factors, and its input items as numbered ItemName/ItemValue pairs. Keys are written
		''' through the indexer, so existing entries are overwritten rather than rejected.
		''' </summary>
		Private Shared Sub SetFactorData(ByVal Factor As Block.TFactor, ByVal StrList As Dictionary(Of String, String), ByVal Query As TADOQuery)
			Dim i As Integer
			Dim motorFactor As Block.TMotorFactor = Nothing
			Dim buf As String = ""
			' These eleven symbols get unit conversion; Vout is left out and is only reformatted
			' as a number further down.
			Dim sym As String() = New String(10) {}

			sym(0) = "Uout"
			sym(1) = "WJout"
			sym(2) = "WAout"
			sym(3) = "Hout"
			sym(4) = "Fout"
			sym(5) = "JLout"
			sym(6) = "TFout"
			sym(7) = "TUout"
			sym(8) = "THout"
			sym(9) = "Aout"
			sym(10) = "Bout"

			Dim j As Integer
			Dim J0 As Integer
			Dim bln1 As Boolean, bln2 As Boolean
			Dim c As Integer

			If TypeOf Factor Is Block.TMotorFactor Then
				motorFactor = TryCast(Factor, Block.TMotorFactor)
			End If



			' Copies the raw carry values first so the unit conversion below can rewrite them in
			' place.
			For c = 0 To Factor.CarryValueList.Count - 1
				Dim s1 As String = Factor.CarryValueList.Keys(c)
				Dim s2 As String = Factor.CarryValueList(s1)

				StrList(s1) = s2
			Next

			' These shared fields must be set before any FormatMeasure call in this method.
			_MeasureManager = Measure.TMeasureManager.GetInstance(Query)
			_CarryValueUnit = New Elvira.CarryValue.TCarryValueUnit(Query)
			For j = LBound(sym) To UBound(sym)
				buf = sym(j)
				If StrList.ContainsKey(buf) Then
					StrList(buf) = FormatMeasure(StrList(buf), buf)
				End If
			Next
			' Requires the factor's carry values to include Vout; otherwise KeyNotFoundException
			' goes to the caller's catch.
			StrList("Vout") = Utility.TFormater.Output().Format(Utility.TFormater.Output().StrToFloat(StrList("Vout")))

			StrList("ImageFile") = Factor.ImageFile

			StrList("FactorName") = Factor.Caption

			StrList("BlockName") = Factor.Block.Caption

			' Only user factors get OwnerFactorName, which MakeRowData checks with ContainsKey
			' before using it.
			If TypeOf Factor Is Block.TUserFactor Then
				StrList("OwnerFactorName") = (CType(Factor, Block.TUserFactor)).OwnerFactor.Caption
			End If

			' GearMotor is written for every motor factor; MakeBlockLastData reads it, and the
			' gear keys are added only when GearID is 1.
			If TypeOf Factor Is Block.TMotorFactor Then
				Dim motor As TMotor = CType(Factor, Block.TMotorFactor).Motor
				StrList("GearMotor") = motor.GearID.ToString()
				J0 = TCalcCarryValue.Get_().GetPartExternalForceCount()
				If motor.GearID = 1 Then
					StrList("ReducingRatio") = motor.ReducingRatio
					StrList("GearInertia") = FormatMeasure(motor.GearInertia.ToString(), "Jg")
					StrList("GearTorque") = FormatMeasure(motor.GearTorque.ToString(), "Tg")
					StrList("GearEta") = Utility.TFormater.Output().Format(motor.GearEta)
					' The backlash is divided by 60 before conversion under the "B" unit, so a
					' stored 30 is converted as 0.5.
					StrList("BacklashValue") = FormatMeasure((motor.BacklashValue / 60.0).ToString(), "B")
				End If

				Dim b1, b2 As Integer

				' Builds the four two-letter codes FF, FT, TF and TT, with the first letter from
				' b1 and the second from b2, and passes the same flags to GetCarryValue.
				For b1 = 0 To 1
					For b2 = 0 To 1
						buf = ""

						bln1 = False
						bln2 = False

						If b1 = 1 Then bln1 = True
						If b2 = 1 Then bln2 = True

						If bln1 = True Then
							buf = buf & "T"
						Else
							buf = buf & "F"
						End If

						If bln2 = True Then
							buf = buf & "T"
						Else
							buf = buf & "F"
						End If

						' The external-force count limits which variants are computed: with 0 only
						' FF, with 1 only FF and TF (second flag False), and with 2 or more all
						' four.
						If J0 = 0 Then
							If buf <> "FF" Then Continue For
						ElseIf J0 = 1 Then
							If bln2 <> False Then Continue For
						End If

						' Results are stored under keys such as "TF_JLout", which
						' MakeBlockLastData reads back by prefix.
						Dim value As CarryValue.TRollingCarryValue = TCalcCarryValue.Get_().GetCarryValue(bln1, bln2, motor)

						StrList(buf & "_JLout") = FormatMeasure(value.JL.ToString(), "JLout")
						StrList(buf & "_TFout") = FormatMeasure(value.TF.ToString(), "TFout")
						StrList(buf & "_TUout") = FormatMeasure(value.TU.ToString(), "TUout")
						StrList(buf & "_THout") = FormatMeasure(value.TH.ToString(), "THout")
						StrList(buf & "_Bout") = FormatMeasure(value.B.ToString(), "Bout")

					Next
				Next
			End If
			' Cleared here, so FormatMeasure works only inside this method until the next call
			' sets it again.
			_CarryValueUnit = Nothing


			' n counts only recognized input types, so unsupported input data is skipped without
			' leaving a gap in the ItemName numbering.
			Dim n As Integer = 0

			For i = 0 To Factor.GetInputDataCount() - 1
				Dim ele = Factor.GetInputData(i)

				' A plain input item prints as symbol=value plus an optional space and unit; for
				' example symbol "m", value 2.5 and unit "kg" give "m=2.5 kg".
				If TypeOf ele Is InputData.TInputData Then
					Dim idata As InputData.TInputData = CType(ele, InputData.TInputData)
					StrList("ItemName" & n.ToString()) = idata.Caption
					Dim mesure As String
					If Not IsNothing(idata.DisplayMeasure) Then
						mesure = " " & idata.DisplayMeasure.Caption
					Else
						mesure = ""
					End If
					Dim s1 As String = idata.Symbol
					Dim s2 As String = Utility.TFormater.Output().Format(idata.DisplayValue)
					Dim ls As List(Of String) = New List(Of String)()
					ls.Add(s1)
					ls.Add(s2)
					ls.Add(mesure)
					' The list elements fill {0}, {1} and {2} in order.
					StrList("ItemValue" & n.ToString()) = Utility.TFormater.Output().Format("{0}={1}{2}", ls)
					n += 1
					ls = Nothing
				ElseIf TypeOf ele Is InputData.TExternalForceInputData Then
					Dim fdata As InputData.TExternalForceInputData = CType(ele, InputData.TExternalForceInputData)
					StrList("ItemName" & n.ToString()) = fdata.Caption
					StrList("ItemValue" & n.ToString()) = fdata.ValueStrings(fdata.ItemIndex)
					n += 1
				ElseIf TypeOf ele Is InputData.TMemoInputData Then
					Dim mdata As InputData.TMemoInputData = CType(ele, InputData.TMemoInputData)
					StrList("ItemName" & n.ToString()) = mdata.Caption
					StrList("ItemValue" & n.ToString()) = mdata.Memo
					n += 1
				ElseIf TypeOf ele Is InputData.TCalcInputData Then
					Dim cdata As InputData.TCalcInputData = CType(ele, InputData.TCalcInputData)
					StrList("ItemName" & n.ToString()) = cdata.Caption
					Dim mesure As String

					If Not IsNothing(cdata.DisplayMeasure) Then
						mesure = " " & cdata.DisplayMeasure.Caption
					Else
						mesure = ""
					End If
					Dim s1 As String = Utility.TFormater.Output().Format(cdata.DisplayValue)

					Dim ls As List(Of String) = New List(Of String)()
					ls.Add(s1)
					ls.Add(mesure)
					StrList("ItemValue" & n.ToString()) = Utility.TFormater.Output().Format("{0}{1}", ls)
					n += 1
					ls = Nothing

				End If

			Next

		End Sub

		''' <summary>
		''' Builds the drive pattern report: column headers and units from the input pattern grid, a
		''' leading zero row, then one row per grid row with the external-force columns appended as
		''' text plus a 0/1 check value. On an exception, a message box is shown and the rows built
		''' so far are returned.
		''' </summary>
		Public Shared Function GetDrivePatternData(ByVal Query As TADOQuery) As TPrintData
			Dim ret As TPrintData = New TPrintData()
			Dim i, j As Integer
			Dim Grid As InputPatternGrid.TInputPatternGrid
			Dim GridData As InputPatternGridData.TInputPatternGridData
			Dim StrList As Dictionary(Of String, String)
			Dim buf, buf1 As String
			Dim maxcol, row, col As Integer

			Try
				Query.DatasetClear()
				Query.SQLClear()
				' Rows(0) requires each of these three messages to exist; if one is missing, the
				' exception skips everything after it.
				Query.SQL = "select msg_value from s_message where msg_class=? and msg_control=?"
				Query.SetAdapter()
				Query.SetParam.SelectCommand.Parameters.Add("@msg_class", System.Data.OleDb.OleDbType.VarChar).Value = "form_print_drivepattern"
				Query.SetParam.SelectCommand.Parameters.Add("@msg_control", System.Data.OleDb.OleDbType.VarChar).Value = "UseExternalForce"
				Query.Open()
				' buf holds the text printed for a checked external-force cell and buf1 the text
				' for an unchecked one.
				buf = Query.DataTable.Rows(0)("msg_value").ToString()

				Query.DatasetClear()
				Query.SQLClear()
				Query.SQL = "select msg_value from s_message where msg_class=? and msg_control=?"
				Query.SetAdapter()
				Query.SetParam.SelectCommand.Parameters.Add("@msg_class", System.Data.OleDb.OleDbType.VarChar).Value = "form_print_drivepattern"
				Query.SetParam.SelectCommand.Parameters.Add("@msg_control", System.Data.OleDb.OleDbType.VarChar).Value = "NotUseExternalForce"
				Query.Open()
				buf1 = Query.DataTable.Rows(0)("msg_value").ToString()

				Query.DatasetClear()
				Query.SQLClear()

				Query.SQL = "select msg_value from s_message where msg_class=? and msg_control=?"
				Query.SetAdapter()
				Query.SetParam.SelectCommand.Parameters.Add("@msg_class", System.Data.OleDb.OleDbType.VarChar).Value = "frame_input_pattern"
				Query.SetParam.SelectCommand.Parameters.Add("@msg_control", System.Data.OleDb.OleDbType.VarChar).Value = "Title"
				Query.Open()
				ret.Header.Add("Title", Query.DataTable.Rows(0)("msg_value").ToString())
				Query.DatasetClear()
				Query.SQLClear()

				' Grid data comes from the TCalcDischarge singleton, so it reflects whatever
				' pattern was last calculated there.
				GridData = TCalcDischarge.Get_().GridData
				Grid = CType(GridData.Grid, InputPatternGrid.TInputPatternGrid)
				For i = 0 To Grid.HeaderList.Count - 1
					ret.Header.Add("Header" & i.ToString(), Grid.HeaderList(i))
				Next
				For i = 0 To GridData.DisplayMeasureList.Count - 1
					ret.Header.Add("HeaderMeasure" & i.ToString(), GridData.GetDisplayMeasure(i).Caption)
				Next

				StrList = New Dictionary(Of String, String)()

				' The first printed row is always number 1 with zeros for every grid column; it
				' covers only grid columns, not external-force columns.
				For j = 0 To GridData.GetColCount() - 1
					StrList("ValueNo") = "1"
					StrList("Value" & j.ToString()) = "0"
					StrList("CheckValue" & j.ToString()) = "0"
				Next
				ret.Body.Add(StrList)

				Dim d As InputPatternGridData.TCellData
				' Prints grid rows 1 to RowCount-1 as ValueNo 2, 3 and so on; grid row 0 is not
				' read here, because the zero row above stands in for it.
				For row = 0 To GridData.GetRowCount() - 2
					StrList = New Dictionary(Of String, String)()

					StrList("ValueNo") = (row + 2).ToString()

					For col = 0 To GridData.GetColCount() - 1

						d = GridData.GetCellData(row + 1, col)
						StrList("Value" & col.ToString()) = Utility.TFormater.Output().Format(d.DisplayValue)
						StrList("CheckValue" & col.ToString()) = Utility.TFormater.Output().Format(d.DisplayValue)

					Next
					' External-force columns are numbered after the grid columns; for example,
					' with 3 grid columns and 2 force columns they become Value3 and Value4.
					maxcol = GridData.GetColCount()

					For col = 0 To Grid.ExternalForceGridData.Cols.Count - 1
						If Grid.ExternalForceGridData.Col(col)(row) = True Then
							StrList("Value" & (maxcol + col).ToString()) = buf
							StrList("CheckValue" & (maxcol + col).ToString()) = "1"
						Else
							StrList("Value" & (maxcol + col).ToString()) = buf1
							StrList("CheckValue" & (maxcol + col).ToString()) = "0"
						End If
					Next


					' Printing stops at the first row whose first value is empty or zero; that row
					' and every later row are left out.
					If StrList("CheckValue0") = "" OrElse Double.Parse(StrList("CheckValue0")) = 0.0 Then
						StrList = Nothing
						Exit For
					End If
					ret.Body.Add(StrList)
				Next
			Catch e As Exception
				MessageBox.Show(e.Message, "PrintData.vb: TPrintData.GetDrivePatternData")
			End Try

			Return ret
		End Function

		''' <summary>
		''' Builds the block diagram report: a title, one body row per factor from index
		''' FactorCount-1 down to 1, and factor 0 in the footer. On an exception, a message box is
		''' shown and the partial result is returned.
		''' </summary>
		Public Shared Function GetBlockData(ByVal Query As TADOQuery) As TPrintData
			Dim ret As TPrintData = New TPrintData()

			Try
				Query.DatasetClear()
				Query.SQLClear()
				Query.SQL = "select msg_value from s_message where msg_class=? and msg_control=?"
				Query.SetAdapter()
				Query.SetParam.SelectCommand.Parameters.Add("@msg_class", System.Data.OleDb.OleDbType.VarChar).Value = "form_print_block"
				Query.SetParam.SelectCommand.Parameters.Add("@msg_control", System.Data.OleDb.OleDbType.VarChar).Value = "Title"
				Query.Open()

				ret.Header("Title") = Query.DataTable.Rows(0)("msg_value").ToString()
				Query.DatasetClear()
				Query.SQLClear()

				SetFactorsData(ret.Body, Query)
				' Factor 0 is written straight into the Footer dictionary with the same key layout
				' as the body rows.
				SetFactorData(TCalcCarryValue.Get_().GetFactor(0), ret.Footer, Query)

			Catch e As Exception
				MessageBox.Show(e.Message, "PrintData.vb: TPrintData.GetBlockData")
			End Try
			Return ret
		End Function

		''' <summary>
		''' Builds the torque table: header captions and units from form_print_torque, one row per
		''' TorqueList entry, and footer totals with load factors. The inner catch shows the error
		''' and keeps what was built; the outer Finally only drops the message dictionary.
		''' </summary>
		Public Shared Function GetTorqueData(ByVal Query As TADOQuery, ByVal Motor As TMotor) As TPrintData
			Dim ret As TPrintData = New TPrintData()
			Dim StrList As Dictionary(Of String, String) = New Dictionary(Of String, String)()

			Try
				Dim tmpRow As String

				Dim i, j As Integer

				Dim StrListRow As Dictionary(Of String, String)


				Try
					Query.DatasetClear()
					Query.SQLClear()
					Query.SQL = "select * from s_message where msg_class=?"
					Query.SetAdapter()
					Query.SetParam.SelectCommand.Parameters.Add("@msg_class", System.Data.OleDb.OleDbType.VarChar).Value = "form_print_torque"
					Query.Open()

					For i = 0 To Query.DataTable.Rows.Count - 1
						' Uses the indexer, so a repeated msg_control overwrites the earlier one
						' instead of throwing.
						StrList(Query.DataTable.Rows(i)("msg_control").ToString()) = Query.DataTable.Rows(i)("msg_value").ToString()
					Next
					Query.DatasetClear()
					Query.SQLClear()

					' Each caption below must exist in form_print_torque, or KeyNotFoundException
					' stops the header and leaves the body empty.
					ret.Header("Time") = StrList("Time")
					ret.Header("TimeMeasure") = StrList("TimeMeasure")
					ret.Header("PreFrequency") = StrList("PreFrequency")
					ret.Header("PreFrequencyMeasure") = StrList("PreFrequencyMeasure")
					ret.Header("Frequency") = StrList("Frequency")
					ret.Header("FrequencyMeasure") = StrList("FrequencyMeasure")
					ret.Header("Speed") = StrList("Speed")
					ret.Header("SpeedMeasure") = StrList("SpeedMeasure")
					ret.Header("Behavior") = StrList("Behavior")
					ret.Header("BehaviorMeasure") = StrList("BehaviorMeasure")
					ret.Header("FrictionTorque") = StrList("FrictionTorque")
					ret.Header("FrictionTorqueMeasure") = StrList("FrictionTorqueMeasure")
					ret.Header("AdjustableSpeedTorque") = StrList("AdjustableSpeedTorque")
					ret.Header("AdjustableSpeedTorqueS") = StrList("AdjustableSpeedTorqueS")
					ret.Header("AdjustableSpeedTorqueMeasure") = StrList("AdjustableSpeedTorqueMeasure")
					ret.Header("StartingTorque") = StrList("StartingTorque")
					ret.Header("StartingTorqueMeasure") = StrList("StartingTorqueMeasure")
					ret.Header("EpigeneConservation") = StrList("EpigeneConservation")
					ret.Header("EpigeneConservationMeasure") = StrList("EpigeneConservationMeasure")
					ret.Header("IntervalTorque") = StrList("IntervalTorque")
					ret.Header("IntervalTorqueS") = StrList("IntervalTorqueS")
					ret.Header("IntervalTorqueMeasure") = StrList("IntervalTorqueMeasure")

					tmpRow = StrList("Row")
					For j = 0 To Motor.TorqueList.Count() - 1
						Dim data As TorqueValue.TTorqueValue = Motor.TorqueList.Get_(j)
						StrListRow = New Dictionary(Of String, String)()
						' Replaces every "%d" with "{0}"; repeating this on later passes changes
						' nothing. The row label uses the zero-based j, so a template "No.%d"
						' gives "No.0" for the first row.
						tmpRow = tmpRow.Replace("%d", "{0}")
						StrListRow("Row") = Utility.TFormater.Output().Format(tmpRow, j.ToString())
						StrListRow("Time") = Utility.TFormater.Output().Format(data.Time)
						StrListRow("PreFrequency") = Utility.TFormater.Output().Format(data.PreFrequency)
						StrListRow("Frequency") = Utility.TFormater.Output().Format(data.Frequency)
						StrListRow("Speed") = Utility.TFormater.Output().Format(data.Speed)
						' A Stop_ value other than -1, 0 or 1 leaves the Behavior key out of that
						' row.
						Select Case data.Stop_
							Case -1
								StrListRow("Behavior") = StrList("ReverseRotation")
							Case 0
								StrListRow("Behavior") = StrList("Stop")
							Case 1
								StrListRow("Behavior") = StrList("NormalRotation")
						End Select
						StrListRow("FrictionTorque") = Utility.TFormater.Output().Format(data.FrictionTorque)
						StrListRow("AdjustableSpeedTorque") = Utility.TFormater.Output().Format(data.AdjustableSpeedTorque)
						StrListRow("AdjustableSpeedTorqueS") = Utility.TFormater.Output().Format(data.AdjustableSpeedTorqueS)
						StrListRow("StartingTorque") = Utility.TFormater.Output().Format(data.StartingTorque)
						StrListRow("EpigeneConservation") = Utility.TFormater.Output().Format(data.EpigeneConservation)
						StrListRow("IntervalTorque") = Utility.TFormater.Output().Format(data.IntervalTorque)
						StrListRow("IntervalTorqueS") = Utility.TFormater.Output().Format(data.IntervalTorqueS)
						ret.Body.Add(StrListRow)
					Next

					StrList.Clear()

					Query.DatasetClear()
					Query.SQLClear()
					Query.SQL = "select msg_value,msg_control from s_message where msg_class=? order by msg_cd"
					Query.SetAdapter()
					Query.SetParam.SelectCommand.Parameters.Add("@msg_class", System.Data.OleDb.OleDbType.VarChar).Value = "form_motor_detail"
					Query.Open()

					For j = 0 To Query.DataTable.Rows.Count - 1
						StrList(Query.DataTable.Rows(j)("msg_control").ToString()) = Query.DataTable.Rows(j)("msg_value").ToString()
					Next
					Query.DatasetClear()
					Query.SQLClear()

					ret.Footer("EffectiveTorque") = Utility.TFormater.Output().Format(Motor.TorqueList.EffectiveTorque)
					ret.Footer("EffectiveTorqueLoadFactor") = Utility.TFormater.Output().Format(Motor.EffectiveTorquePercent)
					ret.Footer("MotorRunningTorqueMax") = Utility.TFormater.Output().Format(Motor.RunningTorqueMax)
					ret.Footer("MotorRunningTorqueMaxLoadFactor") = Utility.TFormater.Output().Format(Motor.RunningTorqueMaxPercent)

					ret.Footer("NecessityMaxTorque") = Utility.TFormater.Output().Format(Motor.TorqueList.NecessityMaxTorque)

					' When the sigmoidal curve setting's Modulus is not 1, the S variant of the
					' necessary maximum torque replaces the value written just above.
					If CInt(TorqueValue.GetUseSigmoidalCurve().Modulus) <> 1 Then
						ret.Footer("NecessityMaxTorque") = Utility.TFormater.Output().Format(Motor.TorqueList.NecessityMaxTorqueS)
					End If

					ret.Footer("NecessityMaxTorqueLoadFactor") = Utility.TFormater.Output().Format(Motor.MaxTorquePercent)
				Catch e As Exception
					MessageBox.Show(e.Message, "PrintData.vb: TPrintData.GetTorqueData")
				End Try

			Finally
				' Runs whether or not the inner block failed; ret is still returned with whatever
				' it holds.
				StrList = Nothing
			End Try

			Return ret
		End Function

		''' <summary>
		''' Builds the discharge table: captions from form_print_discharge, one row per momentary
		''' discharge entry, and a footer with the maximum discharge, peak momentary discharge and
		''' load factor. Errors are shown in a message box and the partial result is returned.
		''' </summary>
		Public Shared Function GetDischargeData(ByVal Query As TADOQuery, ByVal Motor As TMotor) As TPrintData
			Dim i As Integer
			Dim ret As TPrintData = New TPrintData()
			Dim StrList As Dictionary(Of String, String) = New Dictionary(Of String, String)()

			Try
				Dim j As Integer
				Dim StrListRow As Dictionary(Of String, String)
				Dim d As TMomentaryDischarge

				Try
					Query.DatasetClear()
					Query.SQLClear()
					Query.SQL = "select * from s_message where msg_class=?"
					Query.SetAdapter()
					Query.SetParam.SelectCommand.Parameters.Add("@msg_class", System.Data.OleDb.OleDbType.VarChar).Value = "form_print_discharge"
					Query.Open()

					For i = 0 To Query.DataTable.Rows.Count - 1
						StrList(Query.DataTable.Rows(i)("msg_control").ToString()) = Query.DataTable.Rows(i)("msg_value").ToString()
					Next


					Query.DatasetClear()
					Query.SQLClear()

					ret.Header("No") = StrList("No")
					ret.Header("ErCaption") = StrList("ErCaption")
					ret.Header("ErSymbol") = StrList("ErSymbol")
					ret.Header("EcCaption") = StrList("EcCaption")
					ret.Header("EcSymbol") = StrList("EcSymbol")
					ret.Header("EmCaption") = StrList("EmCaption")
					ret.Header("EmSymbol") = StrList("EmSymbol")
					ret.Header("Ecaption") = StrList("Ecaption")
					ret.Header("Esymbol") = StrList("Esymbol")
					ret.Header("Tcaption") = StrList("Tcaption")
					ret.Header("Tsymbol") = StrList("Tsymbol")
					ret.Header("PnCaption") = StrList("PnCaption")
					ret.Header("PnSymbol") = StrList("PnSymbol")
					ret.Header("PmCaption") = StrList("PmCaption")
					ret.Header("PmSymbol") = StrList("PmSymbol")
					ret.Header("Behavior") = StrList("Behavior")

					' Rows are numbered from 0, following the list index j.
					For j = 0 To TCalcDischarge.Get_().MomentaryDischargeList.Count() - 1
						d = TCalcDischarge.Get_().MomentaryDischargeList.Get_(j)
						StrListRow = New Dictionary(Of String, String)()
						StrListRow("No") = j.ToString()

						' Empty source strings leave the key out of the row altogether, so the
						' layout must handle missing Er, Ec, Em, E, Pn or Pm. Non-empty text is
						' parsed with the input formatter and printed with the output formatter.
						If d.Er <> "" Then
							StrListRow("Er") = Utility.TFormater.Output().Format(Utility.TFormater.Input().StrToFloat(d.Er))
						End If

						If d.Ec <> "" Then
							StrListRow("Ec") = Utility.TFormater.Output().Format(Utility.TFormater.Input().StrToFloat(d.Ec))
						End If

						If d.Em <> "" Then
							StrListRow("Em") = Utility.TFormater.Output().Format(Utility.TFormater.Input().StrToFloat(d.Em))
						End If

						If d.E <> "" Then
							StrListRow("E") = Utility.TFormater.Output().Format(Utility.TFormater.Input().StrToFloat(d.E))
						End If

						StrListRow("T") = Utility.TFormater.Output().Format(d.Time)

						If d.Pn <> "" Then
							StrListRow("Pn") = Utility.TFormater.Output().Format(Utility.TFormater.Input().StrToFloat(d.Pn))
						End If

						If d.Pm <> "" Then
							StrListRow("Pm") = Utility.TFormater.Output().Format(Utility.TFormater.Input().StrToFloat(d.Pm))
						End If

						' As in the torque table, an nStop value other than -1, 0 or 1 leaves
						' Behavior unset.
						Select Case d.nStop
							Case -1
								StrListRow("Behavior") = StrList("ReverseRotation")
							Case 0
								StrListRow("Behavior") = StrList("Stop")
							Case 1
								StrListRow("Behavior") = StrList("NormalRotation")
						End Select

						ret.Body.Add(StrListRow)
					Next

					ret.Footer("P") = Utility.TFormater.Output().Format(Motor.AllowableDischargeMax)
					ret.Footer("maxP") = Utility.TFormater.Output().Format(Motor.MomentaryDischargeMax)

					' Guards against division by zero; for example, a maximum of 6 against an
					' allowable 8 gives 75, and an allowable 0 prints "0".
					If Motor.AllowableDischarge <> 0.0 Then
						ret.Footer("DischargeLoadFactor") = Utility.TFormater.Output().Format(Motor.AllowableDischargeMax / Motor.AllowableDischarge * 100.0)
					Else
						ret.Footer("DischargeLoadFactor") = "0"
					End If
				Catch e As Exception
					MessageBox.Show(e.Message, "PrintData.vb: TPrintData.GetDischargeData")
				End Try

			Finally
				StrList = Nothing
			End Try

			Return ret
		End Function

		''' <summary>
		''' Wraps every body row of a block TPrintData in a TPrintDataBlockPatternFactor, using the
		''' row index as RecNo so the factor titles are numbered from 01. Exceptions from
		''' MakeRowData are not caught here.
		''' </summary>
		Public Shared Function CreatePrintDataBlockPatternFactor(ByVal HeaderData As Dictionary(Of String, String), ByVal PrintData As TPrintData) As IPrintDataBlockPatternFactor
			Dim ret As TPrintDataBlockPatternFactor = New TPrintDataBlockPatternFactor()

			Dim i As Integer

			For i = 0 To PrintData.Body.Count - 1
				ret.FItems.Add(TPrintDataBlockPatternFactor.MakeRowData(i, HeaderData, PrintData.Body(i)))
			Next

			Return ret
		End Function

		''' <summary>
		''' Adds the motor-row layout keys to Data: up to 14 numbered slots, each with a title and
		''' FF, TF, FT and TT values. The slots come from the five gear values (only when GearMotor
		''' is "1") followed by six rolling-value symbols. Data must contain "GearMotor", and
		''' ValueList must satisfy MakeBlockItemNameList.
		''' </summary>
		Public Shared Sub MakeBlockLastData(ByVal Data As Dictionary(Of String, String), ByVal ValueList As Dictionary(Of String, String))
			Dim ColList As String() = New String(11) {}
			ColList(0) = "WAout"
			ColList(1) = "WJout"
			ColList(2) = "Uout"
			ColList(3) = "Hout"
			ColList(4) = "Fout"
			ColList(5) = "Vout"
			ColList(6) = "JLout"
			ColList(7) = "TFout"
			ColList(8) = "TUout"
			ColList(9) = "THout"
			ColList(10) = "Aout"
			ColList(11) = "Bout"

			' These six symbols are the ones SetFactorData stores with FF_/TF_/FT_/TT_ prefixes;
			' Vout is in this list, but those loops never write a prefixed Vout, so its slot stays
			' empty.
			Dim ColList2 As String() = New String(5) {}

			ColList2(0) = "JLout"
			ColList2(1) = "TFout"
			ColList2(2) = "TUout"
			ColList2(3) = "THout"
			ColList2(4) = "Vout"
			ColList2(5) = "Bout"

			Dim Glosses As String() = New String(4) {}

			Glosses(0) = "ReducingRatio"
			Glosses(1) = "GearInertia"
			Glosses(2) = "GearTorque"
			Glosses(3) = "GearEta"
			Glosses(4) = "BacklashValue"

			Dim NameList = MakeBlockItemNameList(ValueList)
			Dim block_item_names = New List(Of String)()
			Dim block_item_unknown = New List(Of String)()
			Dim block_item_values_ff = New List(Of String)()
			Dim block_item_values_tf = New List(Of String)()
			Dim block_item_values_ft = New List(Of String)()

			' Gear values have no variants, so the same Data value is copied into all four value
			' lists.
			If Data("GearMotor") = "1" Then
				For i = 0 To Glosses.Count() - 1
					Dim a As String() = New String(5) {}

					a(0) = ""
					a(1) = ""
					a(2) = ""
					a(3) = ""
					a(4) = ""

					' TryGetValue sets its output to Nothing when the key is missing; under VB
					' comparison, Nothing equals "", so that row is skipped below.
					NameList.TryGetValue(Glosses(i), a(0))
					Data.TryGetValue(Glosses(i), a(1))
					Data.TryGetValue(Glosses(i), a(2))
					Data.TryGetValue(Glosses(i), a(3))
					Data.TryGetValue(Glosses(i), a(4))

					block_item_names.Add(a(0))
					block_item_unknown.Add(a(1))
					block_item_values_ff.Add(a(2))
					block_item_values_tf.Add(a(3))
					block_item_values_ft.Add(a(4))

				Next
			End If

			For i = 0 To ColList2.Count() - 1
				Dim b As String() = New String(5) {}

				b(0) = ""
				b(1) = ""
				b(2) = ""
				b(3) = ""
				b(4) = ""

				' Tracing the lists through to the output keys: FF_ reaches ValueFF, TF_ reaches
				' ValueTF, FT_ reaches ValueFT and TT_ reaches ValueTT.
				NameList.TryGetValue(ColList2(i), b(0))
				Data.TryGetValue("FF_" & ColList2(i), b(1))
				Data.TryGetValue("TF_" & ColList2(i), b(2))
				Data.TryGetValue("FT_" & ColList2(i), b(3))
				Data.TryGetValue("TT_" & ColList2(i), b(4))

				block_item_names.Add(b(0))
				block_item_unknown.Add(b(1))
				block_item_values_ff.Add(b(2))
				block_item_values_tf.Add(b(3))
				block_item_values_ft.Add(b(4))
			Next

			' Slots are packed from 1, keeping only rows with a non-empty FF value; for example, a
			' motor without gear data and with only FF results fills slots 1 to 5.
			Dim NNN As Integer = 1
			For i = 0 To block_item_unknown.Count - 1
				' The FF value decides whether a row is printed, even if other variants hold
				' values.
				If block_item_unknown(i) = "" Then
					Continue For
				End If
				Data("LRItemMotorCarryDataTitle" & NNN.ToString()) = block_item_names(i)
				Data("LRItemMotorCarryDataValueFF" & NNN.ToString()) = block_item_unknown(i)
				Data("LRItemMotorCarryDataValueTF" & NNN.ToString()) = block_item_values_ff(i)
				Data("LRItemMotorCarryDataValueFT" & NNN.ToString()) = block_item_values_tf(i)
				Data("LRItemMotorCarryDataValueTT" & NNN.ToString()) = block_item_values_ft(i)
				NNN += 1
			Next

			' Blanks every slot from NNN up to 14, so all 70 keys exist; at most 11 rows can be
			' filled, so at least slots 12 to 14 are always blanked.
			For i = NNN To 14
				Data("LRItemMotorCarryDataTitle" & i.ToString()) = ""
				Data("LRItemMotorCarryDataValueFF" & i.ToString()) = ""

				Data("LRItemMotorCarryDataValueTF" & i.ToString()) = ""
				Data("LRItemMotorCarryDataValueFT" & i.ToString()) = ""
				Data("LRItemMotorCarryDataValueTT" & i.ToString()) = ""
			Next

			' Only local references are dropped; Data keeps the keys written above.
			NameList = Nothing
			block_item_names = Nothing
			block_item_unknown = Nothing
			block_item_values_ff = Nothing
			block_item_values_tf = Nothing
			block_item_values_ft = Nothing

		End Sub
	End Class


End Class
