' Checks a directly typed motor, amplifier and, for product type 2, gear-head model against the
' database, and drives the option-series search combo boxes. CheckError sanitizes the typed models
' and runs a join query on motor, amplifier and the checked phase radio button. On a hit it copies
' the rows into FMotorDirectList, makes the first one the current direct motor, shows its prices
' and enables the option button. On no hit it runs narrower lookups through the shared FQuery
' object to report which part is unknown or which phase or supply differs. Each committed combo
' change passes its search slot to ComboBoxToUpdate, which rebuilds the search conditions and
' refreshes the combo boxes under a wait cursor. Option Compare Text makes string equality here,
' such as the trailing "C" test, ignore case.
Option Compare Text

Imports System.Data.OleDb
Imports System.Text

Partial Public Class FrameSelectOptionSeries
    Inherits System.Windows.Forms.UserControl

    ' Direct motor checkError
    Public Function CheckError() As OptionChoice.TSelectOptionError

        Dim AmpPhase As Integer
        Dim OptionPhase As Integer
        Dim AmpSupply As Integer
        Dim OptionSupply As Integer
        Dim WithAmpCable As Boolean

        ' Prices are blanked first, so a check that ends without a match shows no price left over
        ' from an earlier match.
        StaticTextDIMotorPrice.Text = ""
        StaticTextDIAmpPrice.Text = ""
        EditDIGearHeadPrice.Text = ""


        Dim asPhase As TRadioGroupAmp = Nothing
        Dim eControl As Control
        Dim eCheck As TRadioGroupAmp
        Dim sDirectMotorModel As String
        Dim sDirectAmpModel As String
        Dim sDirectGearHeadModel As String
        Dim MotorList As TMotorList
        Dim i2 As Integer
        ' Starts as oeELSE, so every early exit before the diagnostic lookups reports a generic
        ' error.
        Dim seOptionError As OptionChoice.TSelectOptionError = OptionChoice.TSelectOptionError.oeELSE
        ' Disabled up front; the matching branch further down is the only place in CheckError that
        ' enables it again.
        ButtonDISelectOption.Enabled = False
        ' Takes the first checked TRadioGroupAmp among RadioGroupAmp's children and skips other
        ' control types there; asPhase stays Nothing when none is checked.
        For Each eControl In RadioGroupAmp.Controls
            eCheck = TryCast(eControl, TRadioGroupAmp)

            If Not IsNothing(eCheck) Then
                If eCheck.Checked Then
                    asPhase = eCheck
                    Exit For
                End If
            End If

        Next

        ' The sanitized text is written back to the edit boxes, so the user sees exactly the model
        ' strings that are sent to the queries.
        sDirectMotorModel = Utility.TUtility.Sanitizing(EditDIMotorModel.Text)
        sDirectAmpModel = Utility.TUtility.Sanitizing(EditDIAmpModel.Text)
        sDirectGearHeadModel = Utility.TUtility.Sanitizing(EditDIGearHeadModel.Text)
        EditDIMotorModel.Text = sDirectMotorModel
        EditDIAmpModel.Text = sDirectAmpModel
        EditDIGearHeadModel.Text = sDirectGearHeadModel

        ' An empty motor or amp model stops the check with a message and oeELSE before any query
        ' runs; the gear head is checked later, and only for product type 2.
        If sDirectMotorModel.Length = 0 Then
            TrMessageDlg.MessageDlgEx(FDIMissingMotor,
            MessageBoxIcon.Error, MessageBoxButtons.OK, 0)
            Return seOptionError
        End If

        If sDirectAmpModel.Length = 0 Then
            TrMessageDlg.MessageDlgEx(FDIMissingAmp,
                   MessageBoxIcon.Error, MessageBoxButtons.OK, 0)
            Return seOptionError
        End If

        ' First query matches the motor and amp models without the phase filter; here it is used
        ' only to learn whether a gear head is priced for this pair.
        FQuery.DatasetClear()
        FQuery.SQLClear()
        ' The statement is composed as successive fragments written to FQuery.SQL. Product type 2
        ' adds the m_brushless columns and join, and lets the amp model match either map_model or
        ' map_model2.
        FQuery.SQL = "SELECT "
        If FormMain.intProductType = 2 Then
            FQuery.SQL = "mbl.*, "
        End If
        FQuery.SQL = "mmf_value, tms_name, msv.*, mxc_cd, moc_value, mso_name, "
        FQuery.SQL = "map.map_price AS msv_amp_price, "
        FQuery.SQL = "mmp.mmp_price AS msv_motor_price, "
        FQuery.SQL = "msp_name, mss_name, mse_name, msb_value, msmg_value, "
        If FormMain.intProductType = 2 Then
            FQuery.SQL = "mmp_model AS msv_model_all, map_model AS msv_amplifier1, map_model2 AS msv_amplifier2, mmp_cd, map_cd "
        Else
            FQuery.SQL = "mmp_model AS msv_model_all, map_model AS msv_amplifier1,  mmp_cd, map_cd "
        End If
        ' The opening parentheses pair with the closing one after each INNER JOIN, the nesting
        ' Jet/Access SQL needs for chained joins; type 2 adds one more for its extra join.
        FQuery.SQL = "FROM ((((((((((((" '12
        If FormMain.intProductType = 2 Then
            FQuery.SQL = "("
        End If
        FQuery.SQL = "t_motor_series AS tms INNER JOIN t_motor_value AS msv ON tms.tms_cd = msv.msv_tms_cd) "
        FQuery.SQL = "INNER JOIN m_motor_function AS mmf ON mmf.mmf_cd = tms.tms_mmf_cd) "
        FQuery.SQL = "INNER JOIN m_ext_code AS mxc ON tms.tms_cd = mxc.mxc_tms_cd) "
        FQuery.SQL = "INNER JOIN m_option_connect_image AS moc ON moc.moc_cd = msv.msv_moc_cd) "
        FQuery.SQL = "INNER JOIN m_search_output AS mso ON msv.msv_mso_cd = mso.mso_cd) "
        FQuery.SQL = "INNER JOIN m_search_phase AS msp ON msv.msv_msp_cd = msp.msp_cd) "
        FQuery.SQL = "INNER JOIN m_search_supply AS mss ON msv.msv_mss_cd = mss.mss_cd) "
        FQuery.SQL = "INNER JOIN m_search_encoder AS mse ON msv.msv_mse_cd = mse.mse_cd) "
        FQuery.SQL = "INNER JOIN m_search_brake AS msb ON (msv.msv_msb_cd = msb.msb_cd) AND (mxc.mxc_msb_cd = msb.msb_cd)) "
        FQuery.SQL = "INNER JOIN m_search_motor_gear AS msmg ON (msv.msv_msmg_cd = msmg.msmg_cd) AND (mxc.mxc_msmg_cd = msmg.msmg_cd)) "
        FQuery.SQL = "INNER JOIN m_amplifier_price AS map ON msv.msv_map_cd = map.map_cd) "
        FQuery.SQL = "INNER JOIN m_motor_price AS mmp ON (msv.msv_cd = mmp.mmp_msv_cd) AND (mxc.mxc_cd = mmp.mmp_mxc_cd)) "

        If FormMain.intProductType = 2 Then
            FQuery.SQL = "INNER JOIN m_brushless AS mbl ON msv.msv_cd = mbl.mbl_motor_cd) "
        End If

        FQuery.SQL = "WHERE mmf_hide=? AND "
        If FormMain.intProductType = 2 Then
            FQuery.SQL = "(map_model=? OR "
            FQuery.SQL = "map_model2=?) AND "
        Else
            FQuery.SQL = "map_model=? AND "
        End If
        FQuery.SQL = "mmp_model=?"
        ' OleDb parameters bind by position to the ? marks, so they are added in the order the
        ' marks appear: mmf_hide, then the amp model (twice for type 2), then the motor model.
        FQuery.SetAdapter()
        FQuery.SetParam.SelectCommand.Parameters.Add("@mmf_hide", OleDbType.TinyInt).Value = 0
        FQuery.SetParam.SelectCommand.Parameters.Add("@map_model", OleDbType.VarChar).Value = sDirectAmpModel

        If FormMain.intProductType = 2 Then
            FQuery.SetParam.SelectCommand.Parameters.Add("@map_model2", OleDbType.VarChar).Value = sDirectAmpModel
        End If

        FQuery.SetParam.SelectCommand.Parameters.Add("@mmp_model", OleDbType.VarChar).Value = sDirectMotorModel
        FQuery.Open()

        MotorList = Nothing
        ' This MotorList only feeds the gear-head decision below; FQuery is cleared right after,
        ' so the next statement starts empty.
        MotorList = TMotor.GetMotorList(FQuery)
        FQuery.DatasetClear()
        FQuery.SQLClear()
        ' No row for this motor and amp together: the lookups further down find which part is
        ' unknown or which supply does not fit, and report the pairing itself last.
        If FormMain.intProductType = 2 AndAlso MotorList.Count <> 0 Then

            ' A nonzero gear-head price on the first row makes a gear-head model mandatory.
            ' Otherwise the model becomes "-", so the type 2 filters further down compare
            ' mbl_msmg_model against "-".
            If MotorList(0).GearHeadPrice <> 0 Then
                If sDirectGearHeadModel.Length = 0 Then
                    TrMessageDlg.MessageDlgEx(FDIMissingGearHead,
                    MessageBoxIcon.Error, MessageBoxButtons.OK, 0)
                    Return seOptionError
                End If
            Else
                sDirectGearHeadModel = "-"
                EditDIGearHeadPrice.Text = ""
            End If
        End If
        ' If no amp radio button is checked, the code returns oeELSE.
        If IsNothing(asPhase) Then
            Return seOptionError
        End If

        ' From here on, oeNONE means that no error has been found yet; each diagnostic below
        ' replaces it and returns.
        seOptionError = OptionChoice.TSelectOptionError.oeNONE
        WithAmpCable = False

        'ケーブルがついている型番かどうか調べる
        If Strings.Right(sDirectAmpModel, 1) = "C" Then
            sDirectAmpModel = Strings.Left(sDirectAmpModel, Len(sDirectAmpModel) - 1)
            WithAmpCable = True
        End If
        ' Second query is the full match. It adds the checked radio button's SqlWhere fragment,
        ' and for type 2 the gear-head model, and it reads map_price2 as msv_amp_price2 for the
        ' cable price.
        FQuery.DatasetClear()
        FQuery.SQLClear()
        FQuery.SQL = "SELECT "
        If FormMain.intProductType = 2 Then
            FQuery.SQL = "mbl.*, "
        End If

        FQuery.SQL = "mmf_value, tms_name, msv.*, mxc_cd, moc_value, mso_name, "
        FQuery.SQL = "map.map_price AS msv_amp_price, "
        If FormMain.intProductType = 2 Then
            FQuery.SQL = "map.map_price2 AS msv_amp_price2,"
        End If
        FQuery.SQL = "mmp.mmp_price AS msv_motor_price, "
        FQuery.SQL = "msp_name, mss_name, mse_name, msb_value, msmg_value, "
        FQuery.SQL = "mmp_model AS msv_model_all, map_model AS msv_amplifier1, mmp_cd, map_cd "
        FQuery.SQL = "FROM ((((((((((((" '12
        If FormMain.intProductType = 2 Then
            FQuery.SQL = "("
        End If
        FQuery.SQL = "t_motor_series AS tms INNER JOIN t_motor_value AS msv ON tms.tms_cd = msv.msv_tms_cd)"
        FQuery.SQL = "INNER JOIN m_motor_function AS mmf ON mmf.mmf_cd = tms.tms_mmf_cd) "
        FQuery.SQL = "INNER JOIN m_ext_code AS mxc ON tms.tms_cd = mxc.mxc_tms_cd) "
        FQuery.SQL = "INNER JOIN m_option_connect_image AS moc ON moc.moc_cd = msv.msv_moc_cd) "
        FQuery.SQL = "INNER JOIN m_search_output AS mso ON msv.msv_mso_cd = mso.mso_cd) "
        FQuery.SQL = "INNER JOIN m_search_phase AS msp ON msv.msv_msp_cd = msp.msp_cd) "
        FQuery.SQL = "INNER JOIN m_search_supply AS mss ON msv.msv_mss_cd = mss.mss_cd) "
        FQuery.SQL = "INNER JOIN m_search_encoder AS mse ON msv.msv_mse_cd = mse.mse_cd) "
        FQuery.SQL = "INNER JOIN m_search_brake AS msb ON (msv.msv_msb_cd = msb.msb_cd) AND (mxc.mxc_msb_cd = msb.msb_cd)) "
        FQuery.SQL = "INNER JOIN m_search_motor_gear AS msmg ON (msv.msv_msmg_cd = msmg.msmg_cd) AND (mxc.mxc_msmg_cd = msmg.msmg_cd)) "
        FQuery.SQL = "INNER JOIN m_amplifier_price AS map ON msv.msv_map_cd = map.map_cd) "
        FQuery.SQL = "INNER JOIN m_motor_price AS mmp ON (msv.msv_cd = mmp.mmp_msv_cd) AND (mxc.mxc_cd = mmp.mmp_mxc_cd)) "
        If FormMain.intProductType = 2 Then
            FQuery.SQL = "INNER JOIN m_brushless AS mbl ON msv.msv_cd = mbl.mbl_motor_cd) "
        End If

        FQuery.SQL = "WHERE mmf_hide=? AND "
        FQuery.SQL = asPhase.SqlWhere & " AND "
        FQuery.SQL = "map_model=? AND "
        If FormMain.intProductType = 2 Then
            FQuery.SQL = "mbl_msmg_model=? AND "
        End If
        FQuery.SQL = "mmp_model=?"
        ' Parameter order again follows the ? marks: mmf_hide, amp model, gear-head model for type
        ' 2, then motor model.
        FQuery.SetAdapter()
        FQuery.SetParam.SelectCommand.Parameters.Add("@mmf_hide", OleDbType.TinyInt).Value = 0
        FQuery.SetParam.SelectCommand.Parameters.Add("@map_model", OleDbType.VarChar).Value = sDirectAmpModel

        If FormMain.intProductType = 2 Then
            FQuery.SetParam.SelectCommand.Parameters.Add("@mbl_msmg_model", OleDbType.VarChar).Value = sDirectGearHeadModel
        End If

        FQuery.SetParam.SelectCommand.Parameters.Add("@mmp_model", OleDbType.VarChar).Value = sDirectMotorModel
        FQuery.Open()

        MotorList = Nothing

        Try
            MotorList = TMotor.GetMotorList(FQuery)
            FQuery.DatasetClear()
            FQuery.SQLClear()

            ' On a hit the rows are added to FMotorDirectList, a separate list, so clearing
            ' MotorList in Finally does not empty the field's contents.
            If MotorList.Count <> 0 Then
                'モーターリストをコピーする。
                FMotorDirectList.Clear()
                FMotorDirectList.InsertRange(0, MotorList)

                'FCurrentDirectMotor（単数）もコピーする 複数の場合は[0]を適用する
                FCurrentDirectMotor = FMotorDirectList(0)

                ' A zero price leaves its label blank rather than showing a zero amount.
                If FCurrentDirectMotor.MotorPrice <> 0 Then
                    StaticTextDIMotorPrice.Text = Utility.TFormater.Output.FormatFloat("{0:C}", FCurrentDirectMotor.MotorPrice)
                End If
                If FCurrentDirectMotor.AmpPrice <> 0 Then
                    StaticTextDIAmpPrice.Text = Utility.TFormater.Output.FormatFloat("{0:C}", FCurrentDirectMotor.AmpPrice)
                End If
                ' When the cable variant was typed and map_price2 is nonzero, that price replaces
                ' the amp price shown and the motor is marked IsWithCable. A zero map_price2 keeps
                ' the plain amp price even when "C" was typed.
                If FCurrentDirectMotor.AmpPrice2 <> 0 Then
                    If WithAmpCable Then
                        FCurrentDirectMotor.IsWithCable = True
                        StaticTextDIAmpPrice.Text = Utility.TFormater.Output.FormatFloat("{0:C}", FCurrentDirectMotor.AmpPrice2)
                    End If
                End If

                If FCurrentDirectMotor.GearHeadPrice <> 0 Then
                    EditDIGearHeadPrice.Text = Utility.TFormater.Output.FormatFloat("{0:C}", FCurrentDirectMotor.GearHeadPrice)
                End If
                StaticTextDIAmpFeature.Text = FCurrentDirectMotor.Amplifier
                ' The Return inside Try still runs Finally before leaving.
                ButtonDISelectOption.Enabled = True
                Return seOptionError
            End If
        Catch e As Exception
            MessageBox.Show(e.Message, "UnitFrameSelectPowerparts.vb: FrameSelectPowerParts.CheckError1")
        Finally
            ' Finally runs on every exit from the Try, including the Return above, so MotorList is
            ' cleared and dropped in all cases.
            If Not IsNothing(MotorList) Then
                MotorList.Clear()
                MotorList = Nothing
            End If
        End Try
        ' oSQL holds a shorter join chain without the search tables and is reused as the
        ' FROM/WHERE body of each single-part lookup. Each lookup prepends its own SELECT and
        ' appends its own last condition after "mmf_hide=? AND ".
        Dim oSQL As New List(Of String)
        Dim sSQLWhere As StringBuilder

        Try

            ' Five opening parentheses pair with five joins; for type 2 the extra " (" pairs with
            ' the m_brushless join, making six of each.
            oSQL.Add("FROM")

            If FormMain.intProductType = 2 Then
                oSQL.Add(" (")
            End If

            oSQL.Add("(((((t_motor_series AS tms INNER JOIN t_motor_value AS msv ON tms.tms_cd = msv.msv_tms_cd) ")
            oSQL.Add("INNER JOIN m_motor_function AS mmf ON mmf.mmf_cd = tms.tms_mmf_cd) ")
            oSQL.Add("INNER JOIN m_ext_code AS mxc ON tms.tms_cd = mxc.mxc_tms_cd) ")

            oSQL.Add("INNER JOIN m_amplifier_price AS map ON msv.msv_map_cd = map.map_cd) ")
            If FormMain.intProductType = 2 Then
                oSQL.Add("INNER JOIN m_brushless AS mbl ON msv.msv_cd = mbl.mbl_motor_cd) ")

            End If
            oSQL.Add("INNER JOIN m_motor_price AS mmp ON (msv.msv_cd = mmp.mmp_msv_cd) AND (mxc.mxc_cd = mmp.mmp_mxc_cd)) ")
            oSQL.Add("WHERE mmf_hide=? AND ")

            FQuery.DatasetClear()
            FQuery.SQLClear()
            sSQLWhere = New StringBuilder
            ' Motor lookup: when no row matches the typed motor among non-hidden functions, the
            ' result is oeNotFoundMotor.
            sSQLWhere.Append("SELECT mmp_cd ")
            For i2 = 0 To oSQL.Count - 1
                sSQLWhere.Append(oSQL.Item(i2))
            Next i2
            sSQLWhere.Append("mmp_model=?")

            FQuery.SQL = sSQLWhere.ToString
            FQuery.SetAdapter()
            FQuery.SetParam.SelectCommand.Parameters.Add("@mmf_hide", OleDbType.TinyInt).Value = 0
            FQuery.SetParam.SelectCommand.Parameters.Add("@mmp_model", OleDbType.VarChar).Value = sDirectMotorModel
            FQuery.Open()

            If FQuery.DataTable.Rows.Count = 0 Then
                seOptionError = OptionChoice.TSelectOptionError.oeNotFoundMotor
            End If
            FQuery.DatasetClear()
            FQuery.SQLClear()
            ' sSQLWhere is cleared after each lookup, so the next lookup starts from an empty
            ' builder.
            sSQLWhere.Clear()
            If seOptionError <> OptionChoice.TSelectOptionError.oeNONE Then
                Return seOptionError
            End If

            FQuery.DatasetClear()
            FQuery.SQLClear()
            ' Amp lookup uses the amp model with any trailing "C" already removed; no row gives
            ' oeNotFoundApm.
            sSQLWhere.Append("SELECT map_cd ")
            For i2 = 0 To oSQL.Count - 1
                sSQLWhere.Append(oSQL.Item(i2))
            Next i2
            sSQLWhere.Append("map_model=?")

            FQuery.SQL = sSQLWhere.ToString
            FQuery.SetAdapter()
            FQuery.SetParam.SelectCommand.Parameters.Add("@mmf_hide", OleDbType.TinyInt).Value = 0
            FQuery.SetParam.SelectCommand.Parameters.Add("@map_model", OleDbType.VarChar).Value = sDirectAmpModel
            FQuery.Open()

            If FQuery.DataTable.Rows.Count = 0 Then
                seOptionError = OptionChoice.TSelectOptionError.oeNotFoundApm
            End If
            FQuery.DatasetClear()
            FQuery.SQLClear()
            sSQLWhere.Clear()
            If seOptionError <> OptionChoice.TSelectOptionError.oeNONE Then
                Return seOptionError
            End If

            ' Type 2 only: no row for the gear-head model, or for "-" when no gear head is priced,
            ' gives oeNotFoundGearHead.
            If FormMain.intProductType = 2 Then
                FQuery.DatasetClear()
                FQuery.SQLClear()
                sSQLWhere.Append("SELECT mbl_cd ")
                For i2 = 0 To oSQL.Count - 1
                    sSQLWhere.Append(oSQL.Item(i2))
                Next i2
                sSQLWhere.Append("mbl_msmg_model=?")

                FQuery.SQL = sSQLWhere.ToString
                FQuery.SetAdapter()
                FQuery.SetParam.SelectCommand.Parameters.Add("@mmf_hide", OleDbType.TinyInt).Value = 0
                FQuery.SetParam.SelectCommand.Parameters.Add("@mbl_msmg_model", OleDbType.VarChar).Value = sDirectGearHeadModel
                FQuery.Open()
                If FQuery.DataTable.Rows.Count = 0 Then
                    seOptionError = OptionChoice.TSelectOptionError.oeNotFoundGearHead
                End If
                FQuery.DatasetClear()
                FQuery.SQLClear()
                sSQLWhere.Clear()
                If seOptionError <> OptionChoice.TSelectOptionError.oeNONE Then
                    Return seOptionError
                End If
            End If

            FQuery.DatasetClear()
            FQuery.SQLClear()
            ' Lists each distinct phase/supply code pair the amp is offered with, ordered by phase
            ' code and then by supply code, so row 0 is the first pair in that order.
            sSQLWhere.Append("SELECT msv_msp_cd, msv_mss_cd ")
            For i2 = 0 To oSQL.Count - 1
                sSQLWhere.Append(oSQL.Item(i2))
            Next i2
            sSQLWhere.Append("map_model=? ")

            sSQLWhere.Append("GROUP BY msv_msp_cd, msv_mss_cd ORDER BY msv_msp_cd, msv_mss_cd")

            FQuery.SQL = sSQLWhere.ToString
            ' The adapter is prepared inside the Try, but its parameters and Open follow after the
            ' Try block.
            FQuery.SetAdapter()

        Catch e As Exception
            ' An exception in any diagnostic lookup is shown to the user and reported as oeELSE.
            MessageBox.Show(e.Message, "UnitFrameSelectOptionSeries.vb: FrameSelectOptionSeries.CheckError2")
            seOptionError = OptionChoice.TSelectOptionError.oeELSE
            Return seOptionError
        Finally

        End Try

        '   相変数
        FQuery.SetParam.SelectCommand.Parameters.Add("@mmf_hide", OleDbType.TinyInt).Value = 0
        ' Only mmf_hide and the amp model are bound, matching the two ? marks in this grouped
        ' statement.
        FQuery.SetParam.SelectCommand.Parameters.Add("@map_model", OleDbType.VarChar).Value = sDirectAmpModel
        FQuery.Open()

        ' Row 0's phase and supply codes, parsed through String, are compared with the Phase and
        ' Supply of the checked radio button.
        AmpPhase = Integer.Parse(CType(FQuery.DataTable.Rows.Item(0).Item(0), String))
        AmpSupply = Integer.Parse(CType(FQuery.DataTable.Rows.Item(0).Item(1), String))
        OptionPhase = asPhase.Phase
        OptionSupply = asPhase.Supply


        ' With a single pair, phase is checked before supply. For phase, amp code 1 gives
        ' oeHaploid100V and 2 gives oeThree200V; for supply, 1 gives oe100V and 2 gives oe200V.
        ' Any other code sets nothing and the check goes on; for example, amp (2,2) against radio
        ' (1,1) returns oeThree200V.
        If FQuery.DataTable.Rows.Count = 1 Then
            'OptionPhaseAmpPhaseの比較（DB)

            If AmpPhase <> OptionPhase Then
                If AmpPhase = 1 Then
                    seOptionError = OptionChoice.TSelectOptionError.oeHaploid100V
                ElseIf AmpPhase = 2 Then
                    seOptionError = OptionChoice.TSelectOptionError.oeThree200V
                End If

                If seOptionError <> OptionChoice.TSelectOptionError.oeNONE Then
                    Return seOptionError
                End If
            End If

            If AmpSupply <> OptionSupply Then
                If AmpSupply = 1 Then
                    seOptionError = OptionChoice.TSelectOptionError.oe100V
                ElseIf AmpSupply = 2 Then
                    seOptionError = OptionChoice.TSelectOptionError.oe200V
                End If

                If seOptionError <> OptionChoice.TSelectOptionError.oeNONE Then
                    Return seOptionError
                End If
            End If
        End If

        ' When any listed pair equals the chosen phase and supply, no power error is set below.
        Dim PairFound As Boolean = False
        ' Example: pairs (1,1) and (2,2) with radio (2,2) set PairFound, so neither power check
        ' below sets an error.
        For i2 = 0 To FQuery.DataTable.Rows.Count - 1
            If Integer.Parse(CType(FQuery.DataTable.Rows(i2).Item(0), String)) = OptionPhase _
            AndAlso Integer.Parse(CType(FQuery.DataTable.Rows(i2).Item(1), String)) = OptionSupply Then
                PairFound = True
            End If
        Next i2

        ' With several pairs and none matching, supply is checked before phase, both against row 0.
        If Not PairFound AndAlso AmpSupply <> OptionSupply Then
            ' Example: pairs (1,2) and (2,2) with radio (2,1) match no pair, and row 0's supply 2
            ' differs, so oe200V is returned before phase is looked at.
            If AmpSupply = 1 Then
                seOptionError = OptionChoice.TSelectOptionError.oe100V
            ElseIf AmpSupply = 2 Then
                seOptionError = OptionChoice.TSelectOptionError.oe200V
            End If

            If seOptionError <> OptionChoice.TSelectOptionError.oeNONE Then
                Return seOptionError
            End If
        End If

        ' Phase is reached only when row 0's supply equals the chosen one or has a code other than
        ' 1 or 2.
        If Not PairFound AndAlso AmpPhase <> OptionPhase Then
            If AmpPhase = 1 Then
                seOptionError = OptionChoice.TSelectOptionError.oeHaploid100V
            ElseIf AmpPhase = 2 Then
                seOptionError = OptionChoice.TSelectOptionError.oeThree200V
            End If

            If seOptionError <> OptionChoice.TSelectOptionError.oeNONE Then
                Return seOptionError
            End If
        End If

        ' Rows after the first are checked for supply only. Each differing row with code 1 or 2
        ' overwrites the error, so the last such row decides, and nothing returns until the loop
        ' ends.
        For i2 = 1 To FQuery.DataTable.Rows.Count - 1

            AmpSupply = Integer.Parse(CType(FQuery.DataTable.Rows(i2).Item(1), String))

            If Not PairFound AndAlso AmpSupply <> OptionSupply Then
                If AmpSupply = 1 Then
                    seOptionError = OptionChoice.TSelectOptionError.oe100V
                ElseIf AmpSupply = 2 Then
                    seOptionError = OptionChoice.TSelectOptionError.oe200V
                End If
            End If
        Next i2

        FQuery.DatasetClear()
        FQuery.SQLClear()

        If seOptionError <> OptionChoice.TSelectOptionError.oeNONE Then
            Return seOptionError
        End If

        ' Reached when every part exists and no power error was set, e.g. amp pair (2,2) matching
        ' radio (2,2). The parts fit the power, but the motor, amp and gear-head combination has
        ' no row, so oeIllegalParing is returned.
        seOptionError = OptionChoice.TSelectOptionError.oeIllegalParing
        Return seOptionError

    End Function
    '   FMotorSearchArray内のComboBoxの場所があるか  見つかった場合True
    Public Function InComboBoxRange(ByVal MotorID As Integer) As Boolean
        Dim iRetVal As Boolean = False

        With FMotorSearchArray(MotorID)   '  FMotorSearchArrayは検索の種類に関連する

            If (.ListName.Count = 0) Then
                Return iRetVal
            End If


            If (.ComboName.Items.Count = 0) Then
                Return iRetVal
            End If

            If .ComboName.SelectedIndex = -1 Then
                Return iRetVal
            End If

            If (.ComboName.SelectedIndex < 0) _
            And (.ComboName.SelectedIndex > (.ListName.Count - 1)) Then
                Return iRetVal
            End If
        End With
        Return True
    End Function
    ''' <summary>
    ''' Empties FMotorFunctionList and then calls the ButtonSearchItemClick handler directly,
    ''' passing Nothing as sender.
    ''' </summary>
    Private Sub ClearFunctionSeries()

        For i As Integer = 0 To FMotorFunctionList.Count - 1
            Dim Function1 As TMotorFunction = TryCast(FMotorFunctionList(i), TMotorFunction)
            If Not IsNothing(Function1) Then
                Function1 = Nothing
            End If
        Next i

        FMotorFunctionList.Clear()
        ButtonSearchItemClick(Nothing, New EventArgs)

    End Sub

    ''' <summary>
    ''' Only a Yes answer clears; No and Cancel both leave everything unchanged. The motor selection
    ''' is cleared before the function list is emptied and reloaded.
    ''' </summary>
    Private Sub ButtonClearClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonClear.Click
        If TrMessageDlg.MessageDlgEx(FClearMessage, MessageBoxIcon.Question, MessageBoxButtons.YesNoCancel, 0) = DialogResult.Yes Then
            ClearSelectMotor()
            ClearFunctionSeries()
            LoadFunctionSeries()
        End If
    End Sub

    ''' <summary>
    ''' After a Yes, the direct-entry fields are cleared, focus returns to the motor model box, and
    ''' the option button stays disabled until CheckError finds a match again.
    ''' </summary>
    Private Sub ButtonDIClearClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonDIClear.Click
        If TrMessageDlg.MessageDlgEx(FClearMessage, MessageBoxIcon.Question, MessageBoxButtons.YesNoCancel, 0) = DialogResult.Yes Then

            ClearDirectMotor()
            EditDIMotorModel.Focus()
            ButtonDISelectOption.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Zeroes each SqlSearchSqlWhere slot of the Gear search entry only; the other entries are
    ''' untouched.
    ''' </summary>
    Private Sub ClearGearSearchWhere()
        Dim iSearchIdx As Integer = FMotorSearchHash.Gear


        For i As Integer = LBound(FMotorSearchArray(iSearchIdx).SqlSearchSqlWhere) To UBound(FMotorSearchArray(iSearchIdx).SqlSearchSqlWhere)
            FMotorSearchArray(iSearchIdx).SqlSearchSqlWhere(i) = 0
        Next
    End Sub

    ''' <summary>
    ''' In each search entry, zeroes the SqlSearchSqlWhere slots from the position after Gear
    ''' onward, leaving the earlier slots as they are.
    ''' </summary>
    Private Sub ChangeGearSearchWhere()
        Dim iSearchIdx As Integer = FMotorSearchHash.Gear + 1   ' Gear + 1
        For i As Integer = LBound(FMotorSearchArray) To UBound(FMotorSearchArray)
            For j As Integer = iSearchIdx To UBound(FMotorSearchArray(i).SqlSearchSqlWhere)
                FMotorSearchArray(i).SqlSearchSqlWhere(j) = 0
            Next
        Next
    End Sub

    ''' <summary>
    ''' Returns without work during the first load, when nothing valid is selected, when the
    ''' selected ListName entry is not an integer, or when it equals CurrentSelectID, so picking the
    ''' same item again causes no re-query.
    ''' </summary>
    Private Sub ComboBoxToUpdate(ByVal ComboBoxID As Integer)
        Dim iIndex As Integer

        If FirstLoadFlag Then
            Exit Sub
        End If

        If Not InComboBoxRange(ComboBoxID) Then
            Exit Sub
        End If

        If Not Integer.TryParse(FMotorSearchArray(ComboBoxID).ListName(FMotorSearchArray(ComboBoxID).ComboName.SelectedIndex), iIndex) Then
            Exit Sub
        End If

        If FMotorSearchArray(ComboBoxID).CurrentSelectID = iIndex Then
            Exit Sub
        End If

        ' The new ID is stored before the conditions are rebuilt, so the next identical pick is
        ' ignored.
        FMotorSearchArray(ComboBoxID).CurrentSelectID = iIndex

        ' Order matters: all conditions are cleared, then this combo's and the Gear entry's are
        ' added. Slots after Gear are zeroed when Gear itself changed, and ClearGearSearchWhere
        ' runs last, so Gear's own slots end at zero whichever combo changed.
        ClearSearchWhere()

        AddSqlStatementWhere(ComboBoxID)
        AddSqlStatementWhere(FMotorSearchHash.Gear)
        If ComboBoxID = FMotorSearchHash.Gear Then
            ChangeGearSearchWhere()
        End If
        ClearGearSearchWhere()

        ' The wait state from SleepListBoxMotor is undone in Finally, so the cursor is restored
        ' even after the Catch shows an exception.
        Dim bc As Cursor = SleepListBoxMotor()
        Try
            UpdateSearchComboBox()

            ' For type 2, the power-cable combo, its label and the amp group are enabled only when
            ' the current selected motor has a WithPowerCable value.
            If FormMain.intProductType = 2 Then

                If FCurrentSelectMotor.WithPowerCable Is Nothing Then
                    ComboBoxWithPowerCable.Enabled = False
                    LabelWithPowerCable.Enabled = False
                    GroupBoxAmp.Enabled = False
                Else
                    ComboBoxWithPowerCable.Enabled = True
                    LabelWithPowerCable.Enabled = True
                    GroupBoxAmp.Enabled = True
                End If
            End If
        Catch e As Exception
            MessageBox.Show(e.Message, "UntiFrameSelectOptionSeries.vb: FrameSelectOptionSeries.ComboBoxToUpdate")
        Finally
            WakeUpListBoxMotor(bc)
        End Try
    End Sub


    ''' <summary>
    ''' SelectionChangeCommitted fires on user commits, not on programmatic selection changes, so
    ''' refilling the combos does not re-enter ComboBoxToUpdate.
    ''' </summary>
    Private Sub ComboBoxOutputChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxOutput.SelectionChangeCommitted
        ComboBoxToUpdate(FMotorSearchHash.Output)
    End Sub

    ''' <summary>
    ''' The tooltip repeats the whole selected text, which a narrow combo box may cut off.
    ''' </summary>
    Private Sub ComboBoxOutput_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxOutput.MouseHover
        ToolTip1.SetToolTip(ComboBoxOutput, ComboBoxOutput.Text)
    End Sub


    Private Sub ComboBoxPhaseChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxPhase.SelectionChangeCommitted
        ComboBoxToUpdate(FMotorSearchHash.Phase)
    End Sub

    Private Sub ComboBoxPhase_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxPhase.MouseHover
        ToolTip1.SetToolTip(ComboBoxPhase, ComboBoxPhase.Text)
    End Sub
    Private Sub ComboBoxSupplyChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxSupply.SelectionChangeCommitted
        ComboBoxToUpdate(FMotorSearchHash.Supply)
    End Sub

    Private Sub ComboBoxSupply_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxSupply.MouseHover
        ToolTip1.SetToolTip(ComboBoxSupply, ComboBoxSupply.Text)
    End Sub

    Private Sub ComboBoxEncoderChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxEncoder.SelectionChangeCommitted
        ComboBoxToUpdate(FMotorSearchHash.Encoder)
    End Sub

    Private Sub ComboBoxEncoder_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxEncoder.MouseHover
        ToolTip1.SetToolTip(ComboBoxEncoder, ComboBoxEncoder.Text)
    End Sub

    Private Sub ComboBoxBrakeChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxBrake.SelectionChangeCommitted
        ComboBoxToUpdate(FMotorSearchHash.Brake)
    End Sub
    Private Sub ComboBoxBrake_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxBrake.MouseHover
        ToolTip1.SetToolTip(ComboBoxBrake, ComboBoxBrake.Text)
    End Sub
    Private Sub ComboBoxOilSealChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxOilSeal.SelectionChangeCommitted
        ComboBoxToUpdate(FMotorSearchHash.OilSeal)
    End Sub

    Private Sub ComboBoxOilSeal_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxOilSeal.MouseHover
        ToolTip1.SetToolTip(ComboBoxOilSeal, ComboBoxOilSeal.Text)
    End Sub
    Private Sub ComboBoxMotorShaftChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxMotorShaft.SelectionChangeCommitted
        ComboBoxToUpdate(FMotorSearchHash.MotorShaft)
    End Sub

    Private Sub ComboBoxMotorShaft_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxMotorShaft.MouseHover
        ToolTip1.SetToolTip(ComboBoxMotorShaft, ComboBoxMotorShaft.Text)
    End Sub
    Private Sub ComboBoxGearChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxGear.SelectionChangeCommitted
        ComboBoxToUpdate(FMotorSearchHash.Gear)
    End Sub

    ''' <summary>
    ''' Unlike the other combos, the Gear tooltip is set on every mouse move rather than on hover.
    ''' </summary>
    Private Sub ComboBoxGear_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ComboBoxGear.MouseMove
        ToolTip1.SetToolTip(ComboBoxGear, ComboBoxGear.Text)
    End Sub

    Private Sub ComboBoxGearTypeChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxGearType.SelectionChangeCommitted
        ComboBoxToUpdate(FMotorSearchHash.GearType)
    End Sub
    Private Sub ComboBoxGearType_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxGearType.MouseHover
        ToolTip1.SetToolTip(ComboBoxGearType, ComboBoxGearType.Text)
    End Sub
End Class
